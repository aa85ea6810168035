<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCopy))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pibImage = New System.Windows.Forms.PictureBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblSourceTestplan = New System.Windows.Forms.Label()
        Me.lblTargetTestplan = New System.Windows.Forms.Label()
        Me.cmbSourceTestplan = New System.Windows.Forms.ComboBox()
        Me.cmbTargetTestplan = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblProjectParameter = New System.Windows.Forms.Label()
        Me.chkCopyProjectParameter = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pibImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.pibImage, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMessage, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSourceTestplan, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTargetTestplan, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbSourceTestplan, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbTargetTestplan, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 3, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 2, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.lblProjectParameter, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.chkCopyProjectParameter, 1, 8)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'pibImage
        '
        resources.ApplyResources(Me.pibImage, "pibImage")
        Me.pibImage.Image = My.Resources.Resources.info_32
        Me.pibImage.Name = "pibImage"
        Me.pibImage.TabStop = False
        '
        'lblMessage
        '
        resources.ApplyResources(Me.lblMessage, "lblMessage")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblMessage, 2)
        Me.lblMessage.Name = "lblMessage"
        '
        'lblSourceTestplan
        '
        resources.ApplyResources(Me.lblSourceTestplan, "lblSourceTestplan")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblSourceTestplan, 3)
        Me.lblSourceTestplan.Name = "lblSourceTestplan"
        '
        'lblTargetTestplan
        '
        resources.ApplyResources(Me.lblTargetTestplan, "lblTargetTestplan")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblTargetTestplan, 3)
        Me.lblTargetTestplan.Name = "lblTargetTestplan"
        '
        'cmbSourceTestplan
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbSourceTestplan, 3)
        resources.ApplyResources(Me.cmbSourceTestplan, "cmbSourceTestplan")
        Me.cmbSourceTestplan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSourceTestplan.FormattingEnabled = True
        Me.cmbSourceTestplan.Name = "cmbSourceTestplan"
        '
        'cmbTargetTestplan
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbTargetTestplan, 3)
        resources.ApplyResources(Me.cmbTargetTestplan, "cmbTargetTestplan")
        Me.cmbTargetTestplan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTargetTestplan.FormattingEnabled = True
        Me.cmbTargetTestplan.Name = "cmbTargetTestplan"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblProjectParameter
        '
        resources.ApplyResources(Me.lblProjectParameter, "lblProjectParameter")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblProjectParameter, 3)
        Me.lblProjectParameter.Name = "lblProjectParameter"
        '
        'chkCopyProjectParameter
        '
        resources.ApplyResources(Me.chkCopyProjectParameter, "chkCopyProjectParameter")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkCopyProjectParameter, 2)
        Me.chkCopyProjectParameter.Name = "chkCopyProjectParameter"
        Me.chkCopyProjectParameter.UseVisualStyleBackColor = True
        '
        'frmCopy
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmCopy"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.pibImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents pibImage As PictureBox
    Friend WithEvents lblMessage As Label
    Friend WithEvents lblSourceTestplan As Label
    Friend WithEvents lblTargetTestplan As Label
    Friend WithEvents cmbSourceTestplan As ComboBox
    Friend WithEvents cmbTargetTestplan As ComboBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents lblProjectParameter As Label
    Friend WithEvents chkCopyProjectParameter As CheckBox
End Class
