Namespace Talratra.Testplan.Common
    ''' <summary>
    ''' An entry of a combo box: the key it is found by, the text it shows and the object it stands for.
    ''' </summary>
    Public Class ComboValue
        Public Sub New(Id As String, DisplayName As String, DataObject As Object)
            Me.Id = Id
            Me.DisplayName = DisplayName
            Me.DataObject = DataObject
        End Sub

        Public ReadOnly Property Id As String
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property DataObject As Object

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class
End Namespace
