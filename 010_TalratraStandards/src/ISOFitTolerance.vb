''' <summary>
''' Holds a nominal value together with an ISO tolerance designation and a lower and an upper
''' tolerance value. All four are set once by the constructor and exposed only through read-only
''' properties, so an instance does not change after creation. No check is made that the lower value
''' is below the upper value or that the designation is non-empty.
''' </summary>
Public Class ISOFitTolerance

    Private mNominalValue As Double
    Private mISOTolerance As String
    Private mLowerTolerance As Double
    Private mUpperTolerance As Double

    Sub New(NominalValue As Double, ISOTolerance As String, LowerTolerance As Double, UpperTolerance As Double)
        mNominalValue = NominalValue
        mISOTolerance = ISOTolerance
        mLowerTolerance = LowerTolerance
        mUpperTolerance = UpperTolerance
    End Sub

    ReadOnly Property NominalValue As Double
        Get
            Return mNominalValue
        End Get
    End Property
    ReadOnly Property ISOTolerance As String
        Get
            Return mISOTolerance
        End Get
    End Property

    ReadOnly Property LowerTolerance As Double
        Get
            Return mLowerTolerance
        End Get
    End Property

    ReadOnly Property UpperTolerance As Double
        Get
            Return mUpperTolerance
        End Get
    End Property

End Class
