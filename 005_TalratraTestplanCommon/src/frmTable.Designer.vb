Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTable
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTable))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.lblSwitch = New System.Windows.Forms.Label()
        Me.chkSwitch = New System.Windows.Forms.CheckBox()
        Me.lblFirstColumnWidth = New System.Windows.Forms.Label()
        Me.lblFirstColumnAlignment = New System.Windows.Forms.Label()
        Me.lblOtherColumnsWidth = New System.Windows.Forms.Label()
        Me.lblOtherColumnsAlignment = New System.Windows.Forms.Label()
        Me.numFirstColumnWidth = New System.Windows.Forms.NumericUpDown()
        Me.numOtherColumnsWidth = New System.Windows.Forms.NumericUpDown()
        Me.cmbFirstColumnAlignment = New System.Windows.Forms.ComboBox()
        Me.cmbOtherColumnsAlignment = New System.Windows.Forms.ComboBox()
        Me.tlpMain.SuspendLayout()
        CType(Me.numFirstColumnWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numOtherColumnsWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.lblName, 1, 1)
        Me.tlpMain.Controls.Add(Me.txtName, 1, 2)
        Me.tlpMain.Controls.Add(Me.btnCancel, 3, 12)
        Me.tlpMain.Controls.Add(Me.btnOK, 2, 12)
        Me.tlpMain.Controls.Add(Me.lblTitle, 1, 3)
        Me.tlpMain.Controls.Add(Me.txtTitle, 1, 4)
        Me.tlpMain.Controls.Add(Me.lblSwitch, 1, 5)
        Me.tlpMain.Controls.Add(Me.chkSwitch, 1, 6)
        Me.tlpMain.Controls.Add(Me.lblFirstColumnWidth, 1, 7)
        Me.tlpMain.Controls.Add(Me.lblFirstColumnAlignment, 1, 8)
        Me.tlpMain.Controls.Add(Me.lblOtherColumnsWidth, 1, 9)
        Me.tlpMain.Controls.Add(Me.lblOtherColumnsAlignment, 1, 10)
        Me.tlpMain.Controls.Add(Me.numFirstColumnWidth, 2, 7)
        Me.tlpMain.Controls.Add(Me.numOtherColumnsWidth, 2, 9)
        Me.tlpMain.Controls.Add(Me.cmbFirstColumnAlignment, 2, 8)
        Me.tlpMain.Controls.Add(Me.cmbOtherColumnsAlignment, 2, 10)
        Me.tlpMain.Name = "tlpMain"
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.tlpMain.SetColumnSpan(Me.lblName, 3)
        Me.lblName.Name = "lblName"
        '
        'txtName
        '
        Me.tlpMain.SetColumnSpan(Me.txtName, 3)
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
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
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.tlpMain.SetColumnSpan(Me.lblTitle, 3)
        Me.lblTitle.Name = "lblTitle"
        '
        'txtTitle
        '
        Me.tlpMain.SetColumnSpan(Me.txtTitle, 3)
        resources.ApplyResources(Me.txtTitle, "txtTitle")
        Me.txtTitle.Name = "txtTitle"
        '
        'lblSwitch
        '
        resources.ApplyResources(Me.lblSwitch, "lblSwitch")
        Me.tlpMain.SetColumnSpan(Me.lblSwitch, 3)
        Me.lblSwitch.Name = "lblSwitch"
        '
        'chkSwitch
        '
        resources.ApplyResources(Me.chkSwitch, "chkSwitch")
        Me.tlpMain.SetColumnSpan(Me.chkSwitch, 3)
        Me.chkSwitch.Name = "chkSwitch"
        Me.chkSwitch.UseVisualStyleBackColor = True
        '
        'lblFirstColumnWidth
        '
        resources.ApplyResources(Me.lblFirstColumnWidth, "lblFirstColumnWidth")
        Me.lblFirstColumnWidth.Name = "lblFirstColumnWidth"
        '
        'lblFirstColumnAlignment
        '
        resources.ApplyResources(Me.lblFirstColumnAlignment, "lblFirstColumnAlignment")
        Me.lblFirstColumnAlignment.Name = "lblFirstColumnAlignment"
        '
        'lblOtherColumnsWidth
        '
        resources.ApplyResources(Me.lblOtherColumnsWidth, "lblOtherColumnsWidth")
        Me.lblOtherColumnsWidth.Name = "lblOtherColumnsWidth"
        '
        'lblOtherColumnsAlignment
        '
        resources.ApplyResources(Me.lblOtherColumnsAlignment, "lblOtherColumnsAlignment")
        Me.lblOtherColumnsAlignment.Name = "lblOtherColumnsAlignment"
        '
        'numFirstColumnWidth
        '
        Me.tlpMain.SetColumnSpan(Me.numFirstColumnWidth, 2)
        resources.ApplyResources(Me.numFirstColumnWidth, "numFirstColumnWidth")
        Me.numFirstColumnWidth.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numFirstColumnWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numFirstColumnWidth.Name = "numFirstColumnWidth"
        Me.numFirstColumnWidth.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'numOtherColumnsWidth
        '
        Me.tlpMain.SetColumnSpan(Me.numOtherColumnsWidth, 2)
        resources.ApplyResources(Me.numOtherColumnsWidth, "numOtherColumnsWidth")
        Me.numOtherColumnsWidth.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numOtherColumnsWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numOtherColumnsWidth.Name = "numOtherColumnsWidth"
        Me.numOtherColumnsWidth.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'cmbFirstColumnAlignment
        '
        Me.tlpMain.SetColumnSpan(Me.cmbFirstColumnAlignment, 2)
        resources.ApplyResources(Me.cmbFirstColumnAlignment, "cmbFirstColumnAlignment")
        Me.cmbFirstColumnAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFirstColumnAlignment.FormattingEnabled = True
        Me.cmbFirstColumnAlignment.Name = "cmbFirstColumnAlignment"
        '
        'cmbOtherColumnsAlignment
        '
        Me.tlpMain.SetColumnSpan(Me.cmbOtherColumnsAlignment, 2)
        resources.ApplyResources(Me.cmbOtherColumnsAlignment, "cmbOtherColumnsAlignment")
        Me.cmbOtherColumnsAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOtherColumnsAlignment.FormattingEnabled = True
        Me.cmbOtherColumnsAlignment.Name = "cmbOtherColumnsAlignment"
        '
        'frmTable
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "frmTable"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        CType(Me.numFirstColumnWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numOtherColumnsWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblSwitch As System.Windows.Forms.Label
    Friend WithEvents chkSwitch As System.Windows.Forms.CheckBox
    Friend WithEvents lblFirstColumnWidth As System.Windows.Forms.Label
    Friend WithEvents lblFirstColumnAlignment As System.Windows.Forms.Label
    Friend WithEvents lblOtherColumnsWidth As System.Windows.Forms.Label
    Friend WithEvents lblOtherColumnsAlignment As System.Windows.Forms.Label
    Friend WithEvents numFirstColumnWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents numOtherColumnsWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbFirstColumnAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOtherColumnsAlignment As System.Windows.Forms.ComboBox
End Class
End Namespace
