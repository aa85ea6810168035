Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableColumn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTableColumn))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.btnValue2 = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.lblAlignment = New System.Windows.Forms.Label()
        Me.lblValue1 = New System.Windows.Forms.Label()
        Me.lblValue2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.numWidth = New System.Windows.Forms.NumericUpDown()
        Me.cmbAlignment = New System.Windows.Forms.ComboBox()
        Me.txtValue1 = New System.Windows.Forms.TextBox()
        Me.txtValue2 = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnValue1 = New System.Windows.Forms.Button()
        Me.tlpMain.SuspendLayout()
        CType(Me.numWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.btnValue2, 3, 10)
        Me.tlpMain.Controls.Add(Me.lblName, 1, 1)
        Me.tlpMain.Controls.Add(Me.lblWidth, 1, 3)
        Me.tlpMain.Controls.Add(Me.lblAlignment, 1, 5)
        Me.tlpMain.Controls.Add(Me.lblValue1, 1, 7)
        Me.tlpMain.Controls.Add(Me.lblValue2, 1, 9)
        Me.tlpMain.Controls.Add(Me.txtName, 1, 2)
        Me.tlpMain.Controls.Add(Me.numWidth, 1, 4)
        Me.tlpMain.Controls.Add(Me.cmbAlignment, 1, 6)
        Me.tlpMain.Controls.Add(Me.txtValue1, 1, 8)
        Me.tlpMain.Controls.Add(Me.txtValue2, 1, 10)
        Me.tlpMain.Controls.Add(Me.btnCancel, 2, 13)
        Me.tlpMain.Controls.Add(Me.btnOK, 1, 13)
        Me.tlpMain.Controls.Add(Me.btnValue1, 3, 8)
        Me.tlpMain.Name = "tlpMain"
        '
        'btnValue2
        '
        resources.ApplyResources(Me.btnValue2, "btnValue2")
        Me.btnValue2.Name = "btnValue2"
        Me.btnValue2.UseVisualStyleBackColor = True
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'lblWidth
        '
        resources.ApplyResources(Me.lblWidth, "lblWidth")
        Me.lblWidth.Name = "lblWidth"
        '
        'lblAlignment
        '
        resources.ApplyResources(Me.lblAlignment, "lblAlignment")
        Me.lblAlignment.Name = "lblAlignment"
        '
        'lblValue1
        '
        resources.ApplyResources(Me.lblValue1, "lblValue1")
        Me.lblValue1.Name = "lblValue1"
        '
        'lblValue2
        '
        resources.ApplyResources(Me.lblValue2, "lblValue2")
        Me.lblValue2.Name = "lblValue2"
        '
        'txtName
        '
        Me.tlpMain.SetColumnSpan(Me.txtName, 3)
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        '
        'numWidth
        '
        Me.tlpMain.SetColumnSpan(Me.numWidth, 3)
        resources.ApplyResources(Me.numWidth, "numWidth")
        Me.numWidth.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numWidth.Name = "numWidth"
        Me.numWidth.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'cmbAlignment
        '
        Me.tlpMain.SetColumnSpan(Me.cmbAlignment, 3)
        resources.ApplyResources(Me.cmbAlignment, "cmbAlignment")
        Me.cmbAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAlignment.FormattingEnabled = True
        Me.cmbAlignment.Name = "cmbAlignment"
        '
        'txtValue1
        '
        Me.tlpMain.SetColumnSpan(Me.txtValue1, 2)
        resources.ApplyResources(Me.txtValue1, "txtValue1")
        Me.txtValue1.Name = "txtValue1"
        '
        'txtValue2
        '
        Me.tlpMain.SetColumnSpan(Me.txtValue2, 2)
        resources.ApplyResources(Me.txtValue2, "txtValue2")
        Me.txtValue2.Name = "txtValue2"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.tlpMain.SetColumnSpan(Me.btnCancel, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnValue1
        '
        resources.ApplyResources(Me.btnValue1, "btnValue1")
        Me.btnValue1.Name = "btnValue1"
        Me.btnValue1.UseVisualStyleBackColor = True
        '
        'frmTableColumn
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "frmTableColumn"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        CType(Me.numWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents lblName As Label
    Friend WithEvents lblWidth As Label
    Friend WithEvents lblAlignment As Label
    Friend WithEvents lblValue1 As Label
    Friend WithEvents lblValue2 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents numWidth As NumericUpDown
    Friend WithEvents cmbAlignment As ComboBox
    Friend WithEvents txtValue1 As TextBox
    Friend WithEvents txtValue2 As TextBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents btnValue2 As Button
    Friend WithEvents btnValue1 As Button
End Class
End Namespace
