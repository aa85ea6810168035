Imports Talratra.Testplan.Common.Units

Namespace Talratra.Testplan.Common.CommonTolerances
	''' <summary>
	''' Named group of tolerance sets. BuildIn marks classes loaded from the defaults file beside
	''' the assembly.
	''' </summary>
	Public Class ClassInfo
        Public Sub New(ID As Integer, Name As String, BuildIn As Boolean)
            Me.ID = ID
            Me.Name = Name
            Me.BuildIn = BuildIn
        End Sub

        Public Property ID As Integer
        Public Property Name As String
        Public Property BuildIn As Boolean
        Public ReadOnly Property Sets As New List(Of SetInfo)
    End Class
End Namespace
