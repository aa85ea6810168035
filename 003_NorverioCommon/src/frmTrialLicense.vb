' Shows a trial notice whose close button stays disabled during a countdown, and the form refuses
' to close until the countdown ends. Init fills the labels and starts a one-second timer. Each
' tick arrives on a thread-pool thread, advances the counter and marshals the label and button
' updates to the UI thread. In local mode the user can pick a license file, which ends the
' countdown early, or send a code request by e-mail, with the body also copied to the clipboard.
' The caller reads the picked path through LicenseFileName.
Imports Norverio.LicenseService.Interfaces
Namespace Norverio.Common
Public Class frmTrialLicense
    Private WithEvents mTimer As Timers.Timer
    Private mSeconds As Integer = 0
    ''' <summary>
    ''' Length of the countdown in seconds; the timer label starts at this value.
    ''' </summary>
    Private mMaxTime As Integer = 20
    Private mInfoTitle As String
    Private mErrorTitle As String
    ''' <summary>
    ''' Stays Nothing unless the user picks a file through lblRegister.
    ''' </summary>
    Private mLicenseFile As String
    Private mProductNameLong As String
    Private mMachineID As String
    Public Sub Init(ByVal Days As Integer, ByVal ProductName As String, ByVal ProductNameLong As String, ByVal Icon As System.Drawing.Icon, ByVal LocalMode As Boolean, ByVal MachineID As String, ByVal InfoTitle As String, ByVal ErrorTitle As String)
        mInfoTitle = InfoTitle
        mErrorTitle = ErrorTitle
        mProductNameLong = ProductNameLong
        mMachineID = MachineID
        Me.Text = ProductName & " - Trial"
        Me.Icon = Icon
        lblHeader.Text = ProductName
        lblDays.Text = Days
        lblTimer.Text = mMaxTime
        lblRegister.Visible = LocalMode
        lblRequestCode.Visible = LocalMode
        ' The button stays disabled until the timer handler calls EnableButton, and FormClosing
        ' refuses every close while it is disabled.
        btnClose.Enabled = False
        ' System.Timers.Timer raises Elapsed on a thread-pool thread, which is why SetLabel and
        ' EnableButton marshal themselves through Invoke.
        mTimer = New Timers.Timer(1000)
        mTimer.Start()
    End Sub

    ReadOnly Property LicenseFileName() As String
        Get
            Return mLicenseFile
        End Get
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Delegate Sub delSetLabel()
    Private Sub SetLabel()
        ' When reached from the timer thread, the method calls itself again on the UI thread; the
        ' displayed value is the number of seconds left.
        If Me.InvokeRequired Then
            Me.Invoke(New delSetLabel(AddressOf SetLabel))
        Else
            lblTimer.Text = mMaxTime - mSeconds
        End If
    End Sub

    Private Delegate Sub delEnableButton()
    Private Sub EnableButton()
        If Me.InvokeRequired Then
            Me.Invoke(New delEnableButton(AddressOf EnableButton))
        Else
            btnClose.Enabled = True
        End If
    End Sub

    Private Sub mTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mTimer.Elapsed
        ' Stopping the timer and restarting it after the update keeps ticks from overlapping. With
        ' mMaxTime 20, the counter climbs from 0 to 20 over twenty ticks until the label reads 0.
        ' The twenty-first tick finds no time left, enables the button and leaves the timer
        ' stopped.
        mTimer.Stop()
        If mMaxTime - mSeconds > 0 Then
            mSeconds += 1
            SetLabel()
            mTimer.Start()
        Else
            EnableButton()
        End If
    End Sub

    Private Sub frmTrialLicense_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This is parsed as e.Cancel = (btnClose.Enabled = False), so closing is cancelled exactly
        ' while the button is disabled, including closes from the title bar.
        e.Cancel = btnClose.Enabled = False
    End Sub

    Private Sub lblRegister_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblRegister.LinkClicked
        Dim ofd As New OpenFileDialog
        ofd.Filter = My.Resources.LicenseFileFilter
        ofd.CheckFileExists = True
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            mLicenseFile = ofd.FileName
            MessageBox.Show(My.Resources.Msg_Restart, mInfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Jumping the counter to the maximum shows 0 at once, and the next tick enables the
            ' close button.
            mSeconds = mMaxTime
            SetLabel()
        End If
    End Sub

    Private Sub lblRequestCode_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblRequestCode.LinkClicked
        Dim Subject As String = My.Resources.CodeRequest_Subject
        Subject = Subject.Replace("VERSION", My.Application.Info.Version.ToString)
        Subject = Subject.Replace("{PRODUCT}", mProductNameLong)

        Dim Body As String = My.Resources.CodeRequest_Body
        Body = Body.Replace("{PRODUCT}", mProductNameLong)
        Body = Body.Replace("{HOSTNAME}", System.Environment.MachineName)
        Body = Body.Replace("{MAC}", mMachineID)
        ' The {\n} marker becomes the encoded line feed for the mailto URI and is restored to real
        ' line breaks before the clipboard copy below.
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
        Body = Body.Replace("%0A", System.Environment.NewLine)
        ' The body is copied even when launching the mail client failed, so the request can still
        ' be sent by hand.
        Windows.Forms.Clipboard.SetText(Body)
    End Sub

End Class
End Namespace
