' Pairs a drawing element with a test step; both are set after construction.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.TestStep

Public Class CopyInfo

    Public Sub New()
    End Sub

    Public Property DrawingElement As DrawingElement

    Public Property TestStep As TestStepBase

End Class
