Namespace Talratra.Testplan.Common.Forms
    ''' <summary>
    ''' The kept position of a named splitter.
    ''' </summary>
    Public Class SplitterInfo
        Public Sub New(Name As String, Position As Integer)
            Me.Name = Name
            Me.Position = Position
        End Sub

        Public Property Name As String
        Public Property Position As Integer
    End Class
End Namespace
