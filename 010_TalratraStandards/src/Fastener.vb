''' <summary>
''' One fastener size of one fastener type, with its clearance holes for the three fits and its
''' head seat (counterbore or countersink, see HeadType).
''' </summary>
Public Class Fastener

#Region "Properties"
    Public ReadOnly Property Id As String
    Public ReadOnly Property ClassId As String
    Public ReadOnly Property TypeId As String
    Public ReadOnly Property ClassName As LocalizationEntry
    Public ReadOnly Property TypeName As LocalizationEntry
    Public ReadOnly Property Size As String
    Public ReadOnly Property ShaftClose As Double
    Public ReadOnly Property ShaftNormal As Double
    Public ReadOnly Property ShaftLoose As Double
    Public ReadOnly Property HeadDiameter As Double
    ''' <summary>
    ''' Counterbore depth, or countersink angle in degrees, as HeadType says.
    ''' </summary>
    Public ReadOnly Property HeadDepthAngle As Double
    ''' <summary>
    ''' The drill type of the head seat, as numbered in EnumDrillType (1 counterbore, 3 countersink).
    ''' </summary>
    Public ReadOnly Property HeadType As Int32
#End Region

#Region "Constructors"
    Public Sub New(ClassId As String, TypeId As String, ClassName As LocalizationEntry, TypeName As LocalizationEntry, Size As String, ShaftClose As Double, ShaftNormal As Double, ShaftLoose As Double, HeadDiameter As Double, HeadDepthAngle As Double, HeadType As Int32)
        Me.ClassId = ClassId
        Me.TypeId = TypeId
        Me.ClassName = ClassName
        Me.TypeName = TypeName
        Me.Size = Size
        Me.ShaftClose = ShaftClose
        Me.ShaftNormal = ShaftNormal
        Me.ShaftLoose = ShaftLoose
        Me.HeadDiameter = HeadDiameter
        Me.HeadDepthAngle = HeadDepthAngle
        Me.HeadType = HeadType

        ' The Id is what FastenerData stores, so it names class, type and size.
        Me.Id = Me.ClassId.ToUpperInvariant & "_" & Me.TypeId.ToUpperInvariant & "_" & Me.Size.ToUpperInvariant
    End Sub
#End Region

End Class
