Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectTestStepType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectTestStepType))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblAction = New System.Windows.Forms.Label()
        Me.cmbTestStepType = New System.Windows.Forms.ComboBox()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.btnOK, 1, 4)
        Me.tlpMain.Controls.Add(Me.btnCancel, 2, 4)
        Me.tlpMain.Controls.Add(Me.lblAction, 1, 1)
        Me.tlpMain.Controls.Add(Me.cmbTestStepType, 1, 2)
        Me.tlpMain.Name = "tlpMain"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblAction
        '
        resources.ApplyResources(Me.lblAction, "lblAction")
        Me.tlpMain.SetColumnSpan(Me.lblAction, 2)
        Me.lblAction.Name = "lblAction"
        '
        'cmbTestStepType
        '
        Me.tlpMain.SetColumnSpan(Me.cmbTestStepType, 2)
        resources.ApplyResources(Me.cmbTestStepType, "cmbTestStepType")
        Me.cmbTestStepType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTestStepType.FormattingEnabled = True
        Me.cmbTestStepType.Name = "cmbTestStepType"
        '
        'frmSelectTestStepType
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "frmSelectTestStepType"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents lblAction As Label
    Friend WithEvents cmbTestStepType As ComboBox
End Class
End Namespace
