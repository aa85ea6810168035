Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJALNENORParameterMapping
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJALNENORParameterMapping))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblExportValue = New System.Windows.Forms.Label()
        Me.txtExportValue = New System.Windows.Forms.TextBox()
        Me.lblJALNENORValues = New System.Windows.Forms.Label()
        Me.lbJALNENORValues = New System.Windows.Forms.ListBox()
        Me.cmbJALNENORValue = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.lblExportValue, 1, 1)
        Me.tlpMain.Controls.Add(Me.txtExportValue, 1, 2)
        Me.tlpMain.Controls.Add(Me.lblJALNENORValues, 1, 3)
        Me.tlpMain.Controls.Add(Me.lbJALNENORValues, 1, 4)
        Me.tlpMain.Controls.Add(Me.cmbJALNENORValue, 2, 4)
        Me.tlpMain.Controls.Add(Me.btnCancel, 5, 7)
        Me.tlpMain.Controls.Add(Me.btnAdd, 2, 5)
        Me.tlpMain.Controls.Add(Me.btnOK, 2, 7)
        Me.tlpMain.Controls.Add(Me.btnDelete, 3, 5)
        Me.tlpMain.Name = "tlpMain"
        '
        'lblExportValue
        '
        resources.ApplyResources(Me.lblExportValue, "lblExportValue")
        Me.lblExportValue.Name = "lblExportValue"
        '
        'txtExportValue
        '
        Me.tlpMain.SetColumnSpan(Me.txtExportValue, 5)
        resources.ApplyResources(Me.txtExportValue, "txtExportValue")
        Me.txtExportValue.Name = "txtExportValue"
        Me.txtExportValue.ReadOnly = True
        '
        'lblJALNENORValues
        '
        resources.ApplyResources(Me.lblJALNENORValues, "lblJALNENORValues")
        Me.lblJALNENORValues.Name = "lblJALNENORValues"
        '
        'lbJALNENORValues
        '
        resources.ApplyResources(Me.lbJALNENORValues, "lbJALNENORValues")
        Me.lbJALNENORValues.FormattingEnabled = True
        Me.lbJALNENORValues.Name = "lbJALNENORValues"
        Me.tlpMain.SetRowSpan(Me.lbJALNENORValues, 2)
        '
        'cmbJALNENORValue
        '
        Me.tlpMain.SetColumnSpan(Me.cmbJALNENORValue, 4)
        resources.ApplyResources(Me.cmbJALNENORValue, "cmbJALNENORValue")
        Me.cmbJALNENORValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbJALNENORValue.FormattingEnabled = True
        Me.cmbJALNENORValue.Name = "cmbJALNENORValue"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Image = My.Resources.Resources.plus_16
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.tlpMain.SetColumnSpan(Me.btnOK, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.minus_16
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'frmJALNENORParameterMapping
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.tlpMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJALNENORParameterMapping"
        Me.ShowInTaskbar = False
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents lblExportValue As Label
    Friend WithEvents cmbJALNENORValue As ComboBox
    Friend WithEvents txtExportValue As TextBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents lblJALNENORValues As Label
    Friend WithEvents lbJALNENORValues As ListBox
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnDelete As Button
End Class
End Namespace
