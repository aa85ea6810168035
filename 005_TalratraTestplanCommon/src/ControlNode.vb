Namespace Talratra.Testplan.Common
    ''' <summary>
    ''' A navigation entry of the options dialog, showing the display name of its page.
    ''' </summary>
    Public Class ControlNode
        Inherits TreeNode

        Public Sub New(Control As IOptionsControl)
            MyBase.New(Control.DisplayName)
            Me.Control = Control
        End Sub

        Public ReadOnly Property Control As IOptionsControl
    End Class
End Namespace
