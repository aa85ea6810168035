Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMapping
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMapping))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblExportValue = New System.Windows.Forms.Label()
        Me.lblColumn = New System.Windows.Forms.Label()
        Me.cmbColumn = New System.Windows.Forms.ComboBox()
        Me.txtExportValue = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lblExportValue, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblColumn, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbColumn, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtExportValue, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 1, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblExportValue
        '
        resources.ApplyResources(Me.lblExportValue, "lblExportValue")
        Me.lblExportValue.Name = "lblExportValue"
        '
        'lblColumn
        '
        resources.ApplyResources(Me.lblColumn, "lblColumn")
        Me.lblColumn.Name = "lblColumn"
        '
        'cmbColumn
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbColumn, 2)
        resources.ApplyResources(Me.cmbColumn, "cmbColumn")
        Me.cmbColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColumn.FormattingEnabled = True
        Me.cmbColumn.Name = "cmbColumn"
        '
        'txtExportValue
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtExportValue, 2)
        resources.ApplyResources(Me.txtExportValue, "txtExportValue")
        Me.txtExportValue.Name = "txtExportValue"
        Me.txtExportValue.ReadOnly = True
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
        'frmMapping
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMapping"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblExportValue As Label
    Friend WithEvents lblColumn As Label
    Friend WithEvents cmbColumn As ComboBox
    Friend WithEvents txtExportValue As TextBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
End Class
End Namespace
