Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePassword
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePassword))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblOldPassword = New System.Windows.Forms.Label()
        Me.lblNewPassword = New System.Windows.Forms.Label()
        Me.lblConfirmPassword = New System.Windows.Forms.Label()
        Me.txtOldPassword = New System.Windows.Forms.TextBox()
        Me.txtNewPassword = New System.Windows.Forms.TextBox()
        Me.txtNewPassword2 = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.lblOldPassword, 1, 1)
        Me.tlpMain.Controls.Add(Me.lblNewPassword, 1, 3)
        Me.tlpMain.Controls.Add(Me.lblConfirmPassword, 1, 5)
        Me.tlpMain.Controls.Add(Me.txtOldPassword, 1, 2)
        Me.tlpMain.Controls.Add(Me.txtNewPassword, 1, 4)
        Me.tlpMain.Controls.Add(Me.txtNewPassword2, 1, 6)
        Me.tlpMain.Controls.Add(Me.btnCancel, 2, 8)
        Me.tlpMain.Controls.Add(Me.btnOK, 1, 8)
        Me.tlpMain.Name = "tlpMain"
        '
        'lblOldPassword
        '
        resources.ApplyResources(Me.lblOldPassword, "lblOldPassword")
        Me.lblOldPassword.Name = "lblOldPassword"
        '
        'lblNewPassword
        '
        resources.ApplyResources(Me.lblNewPassword, "lblNewPassword")
        Me.lblNewPassword.Name = "lblNewPassword"
        '
        'lblConfirmPassword
        '
        resources.ApplyResources(Me.lblConfirmPassword, "lblConfirmPassword")
        Me.lblConfirmPassword.Name = "lblConfirmPassword"
        '
        'txtOldPassword
        '
        Me.tlpMain.SetColumnSpan(Me.txtOldPassword, 2)
        resources.ApplyResources(Me.txtOldPassword, "txtOldPassword")
        Me.txtOldPassword.Name = "txtOldPassword"
        '
        'txtNewPassword
        '
        Me.tlpMain.SetColumnSpan(Me.txtNewPassword, 2)
        resources.ApplyResources(Me.txtNewPassword, "txtNewPassword")
        Me.txtNewPassword.Name = "txtNewPassword"
        '
        'txtNewPassword2
        '
        Me.tlpMain.SetColumnSpan(Me.txtNewPassword2, 2)
        resources.ApplyResources(Me.txtNewPassword2, "txtNewPassword2")
        Me.txtNewPassword2.Name = "txtNewPassword2"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmChangePassword
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.tlpMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePassword"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents lblOldPassword As Label
    Friend WithEvents lblNewPassword As Label
    Friend WithEvents lblConfirmPassword As Label
    Friend WithEvents txtOldPassword As TextBox
    Friend WithEvents txtNewPassword As TextBox
    Friend WithEvents txtNewPassword2 As TextBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
End Class
End Namespace
