<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfo))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblProductName = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblBuild = New System.Windows.Forms.Label()
        Me.lblRegisterHeading = New System.Windows.Forms.Label()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.txtHostName = New System.Windows.Forms.TextBox()
        Me.txtMaschineID = New System.Windows.Forms.TextBox()
        Me.lblIssuedTo = New System.Windows.Forms.Label()
        Me.lblRegistered = New System.Windows.Forms.Label()
        Me.lblState = New System.Windows.Forms.Label()
        Me.lblMaintenanceEnd = New System.Windows.Forms.Label()
        Me.txtLicenseFile = New System.Windows.Forms.TextBox()
        Me.btnRequestCode = New System.Windows.Forms.Button()
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Name = "OKButton"
        '
        'TableLayoutPanel
        '
        resources.ApplyResources(Me.TableLayoutPanel, "TableLayoutPanel")
        Me.TableLayoutPanel.Controls.Add(Me.PictureBox1, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.btnRegister, 0, 2)
        Me.TableLayoutPanel.Controls.Add(Me.OKButton, 2, 2)
        Me.TableLayoutPanel.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.TableLayoutPanel.Controls.Add(Me.btnRequestCode, 1, 2)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        '
        'PictureBox1
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.PictureBox1, 3)
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'btnRegister
        '
        Me.btnRegister.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.btnRegister, "btnRegister")
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel.SetColumnSpan(Me.TableLayoutPanel1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblProductName, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCopyright, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBuild, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRegisterHeading, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtState, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtHostName, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMaschineID, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblIssuedTo, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRegistered, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblState, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMaintenanceEnd, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLicenseFile, 2, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblProductName
        '
        resources.ApplyResources(Me.lblProductName, "lblProductName")
        Me.lblProductName.Name = "lblProductName"
        '
        'lblCopyright
        '
        resources.ApplyResources(Me.lblCopyright, "lblCopyright")
        Me.lblCopyright.Name = "lblCopyright"
        '
        'lblBuild
        '
        resources.ApplyResources(Me.lblBuild, "lblBuild")
        Me.lblBuild.Name = "lblBuild"
        '
        'lblRegisterHeading
        '
        resources.ApplyResources(Me.lblRegisterHeading, "lblRegisterHeading")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblRegisterHeading, 2)
        Me.lblRegisterHeading.Name = "lblRegisterHeading"
        '
        'txtState
        '
        resources.ApplyResources(Me.txtState, "txtState")
        Me.txtState.Name = "txtState"
        Me.txtState.ReadOnly = True
        '
        'txtHostName
        '
        resources.ApplyResources(Me.txtHostName, "txtHostName")
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.ReadOnly = True
        '
        'txtMaschineID
        '
        resources.ApplyResources(Me.txtMaschineID, "txtMaschineID")
        Me.txtMaschineID.Name = "txtMaschineID"
        Me.txtMaschineID.ReadOnly = True
        '
        'lblIssuedTo
        '
        resources.ApplyResources(Me.lblIssuedTo, "lblIssuedTo")
        Me.lblIssuedTo.Name = "lblIssuedTo"
        '
        'lblRegistered
        '
        resources.ApplyResources(Me.lblRegistered, "lblRegistered")
        Me.lblRegistered.Name = "lblRegistered"
        '
        'lblState
        '
        resources.ApplyResources(Me.lblState, "lblState")
        Me.lblState.Name = "lblState"
        '
        'lblMaintenanceEnd
        '
        resources.ApplyResources(Me.lblMaintenanceEnd, "lblMaintenanceEnd")
        Me.lblMaintenanceEnd.Name = "lblMaintenanceEnd"
        '
        'txtLicenseFile
        '
        resources.ApplyResources(Me.txtLicenseFile, "txtLicenseFile")
        Me.txtLicenseFile.Name = "txtLicenseFile"
        Me.txtLicenseFile.ReadOnly = True
        '
        'btnRequestCode
        '
        resources.ApplyResources(Me.btnRequestCode, "btnRequestCode")
        Me.btnRequestCode.Name = "btnRequestCode"
        Me.btnRequestCode.UseVisualStyleBackColor = True
        '
        'frmInfo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInfo"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblBuild As System.Windows.Forms.Label
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents lblRegisterHeading As System.Windows.Forms.Label
    Friend WithEvents lblRegistered As System.Windows.Forms.Label
    Friend WithEvents btnRequestCode As System.Windows.Forms.Button
    Friend WithEvents lblIssuedTo As System.Windows.Forms.Label
    Friend WithEvents lblMaintenanceEnd As System.Windows.Forms.Label

    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents txtHostName As System.Windows.Forms.TextBox
    Friend WithEvents txtMaschineID As System.Windows.Forms.TextBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents txtLicenseFile As System.Windows.Forms.TextBox
End Class
