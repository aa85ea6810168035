Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditStampData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditStampData))
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.numNumber = New System.Windows.Forms.NumericUpDown()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAngle = New System.Windows.Forms.Label()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.chkAutoNumber = New System.Windows.Forms.CheckBox()
        Me.lblDimensionClass = New System.Windows.Forms.Label()
        Me.cmbDimensionClass = New System.Windows.Forms.ComboBox()
        Me.lblMultiValue = New System.Windows.Forms.Label()
        Me.uctMultiValue = New Talratra.Testplan.Common.uctCheckNumeric()
        Me.uctAngle = New Talratra.Testplan.Common.uctCheckNumeric()
        CType(Me.numNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNumber
        '
        resources.ApplyResources(Me.lblNumber, "lblNumber")
        Me.lblNumber.Name = "lblNumber"
        '
        'numNumber
        '
        resources.ApplyResources(Me.numNumber, "numNumber")
        Me.numNumber.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNumber.Name = "numNumber"
        Me.numNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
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
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.lblNumber, 1, 1)
        Me.tlpMain.Controls.Add(Me.lblAngle, 1, 3)
        Me.tlpMain.Controls.Add(Me.numNumber, 2, 1)
        Me.tlpMain.Controls.Add(Me.lblUnit, 3, 3)
        Me.tlpMain.Controls.Add(Me.btnOK, 1, 9)
        Me.tlpMain.Controls.Add(Me.btnCancel, 2, 9)
        Me.tlpMain.Controls.Add(Me.lblName, 1, 4)
        Me.tlpMain.Controls.Add(Me.lblValue, 1, 5)
        Me.tlpMain.Controls.Add(Me.txtName, 2, 4)
        Me.tlpMain.Controls.Add(Me.txtValue, 2, 5)
        Me.tlpMain.Controls.Add(Me.chkAutoNumber, 1, 7)
        Me.tlpMain.Controls.Add(Me.lblDimensionClass, 1, 6)
        Me.tlpMain.Controls.Add(Me.cmbDimensionClass, 2, 6)
        Me.tlpMain.Controls.Add(Me.lblMultiValue, 1, 2)
        Me.tlpMain.Controls.Add(Me.uctMultiValue, 2, 2)
        Me.tlpMain.Controls.Add(Me.uctAngle, 2, 3)
        Me.tlpMain.Name = "tlpMain"
        '
        'lblAngle
        '
        resources.ApplyResources(Me.lblAngle, "lblAngle")
        Me.lblAngle.Name = "lblAngle"
        '
        'lblUnit
        '
        resources.ApplyResources(Me.lblUnit, "lblUnit")
        Me.lblUnit.Name = "lblUnit"
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'lblValue
        '
        resources.ApplyResources(Me.lblValue, "lblValue")
        Me.lblValue.Name = "lblValue"
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        '
        'txtValue
        '
        resources.ApplyResources(Me.txtValue, "txtValue")
        Me.txtValue.Name = "txtValue"
        '
        'chkAutoNumber
        '
        resources.ApplyResources(Me.chkAutoNumber, "chkAutoNumber")
        Me.tlpMain.SetColumnSpan(Me.chkAutoNumber, 2)
        Me.chkAutoNumber.Name = "chkAutoNumber"
        Me.chkAutoNumber.UseVisualStyleBackColor = True
        '
        'lblDimensionClass
        '
        resources.ApplyResources(Me.lblDimensionClass, "lblDimensionClass")
        Me.lblDimensionClass.Name = "lblDimensionClass"
        '
        'cmbDimensionClass
        '
        resources.ApplyResources(Me.cmbDimensionClass, "cmbDimensionClass")
        Me.cmbDimensionClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDimensionClass.FormattingEnabled = True
        Me.cmbDimensionClass.Name = "cmbDimensionClass"
        '
        'lblMultiValue
        '
        resources.ApplyResources(Me.lblMultiValue, "lblMultiValue")
        Me.lblMultiValue.Name = "lblMultiValue"
        '
        'uctMultiValue
        '
        Me.uctMultiValue.Checked = False
        resources.ApplyResources(Me.uctMultiValue, "uctMultiValue")
        Me.uctMultiValue.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.uctMultiValue.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.uctMultiValue.Name = "uctMultiValue"
        Me.uctMultiValue.Value = 1
        '
        'uctAngle
        '
        Me.uctAngle.Checked = False
        resources.ApplyResources(Me.uctAngle, "uctAngle")
        Me.uctAngle.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.uctAngle.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.uctAngle.Name = "uctAngle"
        Me.uctAngle.Value = 1
        '
        'frmEditStampData
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.tlpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmEditStampData"
        CType(Me.numNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents numNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents lblAngle As Label
    Friend WithEvents lblUnit As Label
    Friend WithEvents lblName As Label
    Friend WithEvents lblValue As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents txtValue As TextBox
    Friend WithEvents chkAutoNumber As CheckBox
    Friend WithEvents lblDimensionClass As Label
    Friend WithEvents cmbDimensionClass As ComboBox
    Friend WithEvents lblMultiValue As Label
    Friend WithEvents uctMultiValue As uctCheckNumeric
    Friend WithEvents uctAngle As uctCheckNumeric
End Class
End Namespace
