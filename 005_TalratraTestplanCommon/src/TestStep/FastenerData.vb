Imports Talratra.Standards

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' The fastener a clearance hole is made for, with its fit.
    ''' </summary>
    Public Class FastenerData
        Public Sub New(Fastener As Fastener, FitType As EnumFitType)
            Me.Fastener = Fastener
            Me.FitType = FitType
        End Sub

        Public Property Fastener As Fastener
        Public Property FitType As EnumFitType

        ''' <summary>
        ''' "fastenerId;fitTypeNumber".
        ''' </summary>
        Public Function SerializeToString() As String
            Return Fastener.Id & ";" & CInt(FitType).ToString()
        End Function

        ''' <summary>
        ''' Nothing for a missing or extra ';', an unknown fastener id or a non-numeric fit type.
        ''' </summary>
        Public Shared Function DeserializeFromString(Value As String) As FastenerData
            Try
                Dim values = Value.Split(";"c)
                If values.Length <> 2 Then Return Nothing
                Dim fastener = Calculator.GetFasteners().FirstOrDefault(Function(f) String.Equals(f.Id, values(0).Trim(), StringComparison.OrdinalIgnoreCase))
                If fastener Is Nothing Then Return Nothing
                Return New FastenerData(fastener, CType(Convert.ToInt32(values(1)), EnumFitType))
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
