Namespace Talratra.Testplan.Common.Tables
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTableOptions))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.grpCommonTolerances = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAddTolerances = New System.Windows.Forms.Label()
        Me.lblToleranceClass = New System.Windows.Forms.Label()
        Me.cmbCommonTolerances = New System.Windows.Forms.ComboBox()
        Me.chkAddTolerances = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpTableDefinition = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDefinition = New System.Windows.Forms.Label()
        Me.cmbTableDefinition = New System.Windows.Forms.ComboBox()
        Me.tlpMain.SuspendLayout()
        Me.grpCommonTolerances.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpTableDefinition.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.grpCommonTolerances, 1, 2)
        Me.tlpMain.Controls.Add(Me.btnCancel, 2, 3)
        Me.tlpMain.Controls.Add(Me.btnOK, 1, 3)
        Me.tlpMain.Controls.Add(Me.grpTableDefinition, 1, 1)
        Me.tlpMain.Name = "tlpMain"
        '
        'grpCommonTolerances
        '
        Me.tlpMain.SetColumnSpan(Me.grpCommonTolerances, 2)
        Me.grpCommonTolerances.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.grpCommonTolerances, "grpCommonTolerances")
        Me.grpCommonTolerances.Name = "grpCommonTolerances"
        Me.grpCommonTolerances.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lblAddTolerances, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblToleranceClass, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbCommonTolerances, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkAddTolerances, 2, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblAddTolerances
        '
        resources.ApplyResources(Me.lblAddTolerances, "lblAddTolerances")
        Me.lblAddTolerances.Name = "lblAddTolerances"
        '
        'lblToleranceClass
        '
        resources.ApplyResources(Me.lblToleranceClass, "lblToleranceClass")
        Me.lblToleranceClass.Name = "lblToleranceClass"
        '
        'cmbCommonTolerances
        '
        resources.ApplyResources(Me.cmbCommonTolerances, "cmbCommonTolerances")
        Me.cmbCommonTolerances.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCommonTolerances.FormattingEnabled = True
        Me.cmbCommonTolerances.Name = "cmbCommonTolerances"
        '
        'chkAddTolerances
        '
        resources.ApplyResources(Me.chkAddTolerances, "chkAddTolerances")
        Me.chkAddTolerances.Name = "chkAddTolerances"
        Me.chkAddTolerances.UseVisualStyleBackColor = True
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
        'grpTableDefinition
        '
        Me.tlpMain.SetColumnSpan(Me.grpTableDefinition, 2)
        Me.grpTableDefinition.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.grpTableDefinition, "grpTableDefinition")
        Me.grpTableDefinition.Name = "grpTableDefinition"
        Me.grpTableDefinition.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.lblDefinition, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cmbTableDefinition, 2, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'lblDefinition
        '
        resources.ApplyResources(Me.lblDefinition, "lblDefinition")
        Me.lblDefinition.Name = "lblDefinition"
        '
        'cmbTableDefinition
        '
        resources.ApplyResources(Me.cmbTableDefinition, "cmbTableDefinition")
        Me.cmbTableDefinition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTableDefinition.FormattingEnabled = True
        Me.cmbTableDefinition.Name = "cmbTableDefinition"
        '
        'frmTableOptions
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.tlpMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTableOptions"
        Me.ShowIcon = False
        Me.tlpMain.ResumeLayout(False)
        Me.grpCommonTolerances.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpTableDefinition.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents grpCommonTolerances As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblAddTolerances As Label
    Friend WithEvents lblToleranceClass As Label
    Friend WithEvents cmbCommonTolerances As ComboBox
    Friend WithEvents chkAddTolerances As CheckBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents grpTableDefinition As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents lblDefinition As Label
    Friend WithEvents cmbTableDefinition As ComboBox
End Class
End Namespace
