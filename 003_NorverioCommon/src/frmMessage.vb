' Shows a licensing message dialog with a centred OK button and, in local mode, two links. One
' builds a code-request e-mail from resource templates and the machine identifier, opens it
' through the shell, and copies the body to the clipboard. The other lets the user pick a license
' file. The constructor stores the values the link handlers need later, and the caller reads the
' chosen path back through LicenseFileName after the dialog closes.
Namespace Norverio.Common
Public Class frmMessage
    Private mLicenseFile As String
    Private mMachineID As String
    Private mProductNameLong As String
    Private mErrorTitle As String
    Private mInfoTitle As String
    Public Sub New(ByVal title As String, ByVal message As String, ByVal icon As System.Drawing.Icon, ByVal localMode As Boolean, ByVal machineID As String, ByVal licenseFile As String, ByVal productNameLong As String, ByVal errorTitle As String, ByVal infoTitle As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' The license path starts as the one passed in and is replaced only when the user picks a
        ' file in lblRegister_LinkClicked.
        mLicenseFile = licenseFile
        mMachineID = machineID
        mProductNameLong = productNameLong
        mErrorTitle = errorTitle
        mInfoTitle = infoTitle

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = icon
        Me.Text = title
        Me.lblErrorMessage.Text = message
        ' Both links are shown only in local mode, so the register and code-request handlers can
        ' only be reached then.
        Me.lblRegister.Visible = localMode
        Me.lblRequestCode.Visible = localMode
        ' Centres the button horizontally in the panel: for a 300-pixel panel and a 75-pixel
        ' button, 150 - 37.5 = 112.5, which CInt rounds to the even value 112.
        Me.btnOK.Left = CInt(Me.TableLayoutPanel1.Width / 2 - Me.btnOK.Width / 2)
    End Sub

    ReadOnly Property LicenseFileName() As String
        Get
            Return mLicenseFile
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lblRequestCode_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblRequestCode.LinkClicked
        Dim Subject As String = My.Resources.CodeRequest_Subject
        Subject = Subject.Replace("VERSION", My.Application.Info.Version.ToString)
        Subject = Subject.Replace("{PRODUCT}", mProductNameLong)

        Dim Body As String = My.Resources.CodeRequest_Body
        Body = Body.Replace("{PRODUCT}", mProductNameLong)
        Body = Body.Replace("{HOSTNAME}", System.Environment.MachineName)
        Body = Body.Replace("{MAC}", mMachineID)
        ' The {\n} marker becomes %0A, the URL-encoded line feed, so line breaks survive inside
        ' the mailto URI.
        Body = Body.Replace("{\n}", "%0A")

        Dim mailto As New System.Text.StringBuilder
        mailto.Append("mailto:info@vendor.example")
        mailto.Append("?subject=").Append(Subject)
        mailto.Append("&body=").Append(Body)

        Dim sInfo As New System.Diagnostics.ProcessStartInfo(mailto.ToString)
        sInfo.UseShellExecute = True
        Try
            System.Diagnostics.Process.Start(sInfo)
        Catch Ex As Exception
            MessageBox.Show(My.Resources.MsgErrorResquestCode.Replace("{\n}", System.Environment.NewLine).Replace("{ERROR}", Ex.Message.ToString), mErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' This runs whether or not the mail client started, so the user can still paste the body
        ' by hand; the encoded line feeds are first turned back into real line breaks.
        Body = Body.Replace("%0A", System.Environment.NewLine)
        Windows.Forms.Clipboard.SetText(Body)
    End Sub

    Private Sub lblRegister_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblRegister.LinkClicked
        Dim ofd As New OpenFileDialog
        ofd.Filter = My.Resources.LicenseFileFilter
        ofd.CheckFileExists = True
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            mLicenseFile = ofd.FileName
            MessageBox.Show(My.Resources.Msg_Restart, mInfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub TableLayoutPanel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TableLayoutPanel1.Paint

    End Sub
End Class
End Namespace
