Namespace Norverio.Common
''' <summary>
''' Shown when the licence server cannot be reached. OK (Retry) hands back the edited server name,
''' port and timeout.
''' </summary>
Public Class frmConnectionError

    Public Sub New()
        InitializeComponent()
        ' Only port numbers from 0 to 65535 can be entered.
        numPort.Maximum = UShort.MaxValue
    End Sub

    Public Sub Init(ByVal Icon As Icon, ByVal Title As String, ByVal Message As String, ByVal ServerName As String, ByVal Port As Integer, ByVal TimeOut As Integer)
        Me.Icon = Icon
        Me.Text = Title
        txtServerName.Text = ServerName
        ' Setting Value outside Minimum..Maximum throws, so the values are clamped.
        numPort.Value = Math.Min(Math.Max(numPort.Minimum, Port), numPort.Maximum)
        numTimeOut.Value = Math.Min(Math.Max(numTimeOut.Minimum, TimeOut), numTimeOut.Maximum)
        lblErrorMessage.Text = Message
        ' An empty name set on the empty box raises no TextChanged.
        UpdateButtonStatus()
    End Sub

    Public ReadOnly Property ServerName() As String
        Get
            Return txtServerName.Text
        End Get
    End Property

    Public ReadOnly Property Port() As Integer
        Get
            Return CInt(numPort.Value)
        End Get
    End Property

    Public ReadOnly Property TimeOut() As Integer
        Get
            Return CInt(numTimeOut.Value)
        End Get
    End Property

    Private Sub UpdateButtonStatus()
        btnRetry.Enabled = Not String.IsNullOrWhiteSpace(txtServerName.Text)
    End Sub

    Private Sub txtServerName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtServerName.TextChanged
        UpdateButtonStatus()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnRetry_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRetry.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace
