''' <summary>
''' Holds one metric thread's name, diameters, pitch and three thread-expire values, copied from a
''' MetricThreads.ThreadsRow by the Friend constructor, so only code in the same assembly can create
''' instances. The fields are private and set only in the constructor, and every property is
''' read-only, so values never change after construction. ToString returns the name, so a thread is
''' shown by its name wherever it is turned into text.
''' </summary>
Public Class MetricThread

#Region " Properties "
' --- Name -------------------------------------------------------
Private mName As String
Public ReadOnly Property Name() As String
Get
Return mName
End Get
End Property
' --- NominalDiameter --------------------------------------------
Private mNominalDiameter As Double
Public ReadOnly Property NominalDiameter() As Double
Get
Return mNominalDiameter
End Get
End Property
' --- CenterholeDiameter -----------------------------------------
Private mCenterholeDiameter As Double
Public ReadOnly Property CenterholeDiameter() As Double
Get
Return mCenterholeDiameter
End Get
End Property
' --- Pitch ------------------------------------------------------
Private mPitch As Double
Public ReadOnly Property Pitch() As Double
Get
Return mPitch
End Get
End Property
' --- ThreadExpireStandard ----------------------------------------
Private mThreadExpireStandard As Double
Public ReadOnly Property ThreadExpireStandard() As Double
Get
Return mThreadExpireStandard
End Get
End Property
' --- ThreadExpireShort ------------------------------------------
Private mThreadExpireShort As Double
Public ReadOnly Property ThreadExpireShort() As Double
Get
Return mThreadExpireShort
End Get
End Property
' --- ThreadExpireLong -------------------------------------------
Private mThreadExpireLong As Double
Public ReadOnly Property ThreadExpireLong() As Double
Get
Return mThreadExpireLong
End Get
End Property
#End Region

#Region "Methods "
    Friend Sub New(ByVal MetricThreadRow As MetricThreads.ThreadsRow)
        Me.mName = MetricThreadRow.Name
        Me.mNominalDiameter = MetricThreadRow.NominalDiameter
        Me.mCenterholeDiameter = MetricThreadRow.CenterholeDiameter
        Me.mPitch = MetricThreadRow.Pitch
        ' The three expire values come from row columns whose names carry an underscore, unlike
        ' the properties; renaming a column means changing these lines too.
        Me.mThreadExpireStandard = MetricThreadRow.ThreadExpire_Standard
        Me.mThreadExpireShort = MetricThreadRow.ThreadExpire_Short
        Me.mThreadExpireLong = MetricThreadRow.ThreadExpire_Long
    End Sub

    ''' <summary>
    ''' Returns the stored name as is, with no diameter or pitch added.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.mName
    End Function
#End Region

End Class
