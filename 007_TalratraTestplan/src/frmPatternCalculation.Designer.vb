<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPatternCalculation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPatternCalculation))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtValuePattern = New System.Windows.Forms.TextBox()
        Me.txtISOPattern = New System.Windows.Forms.TextBox()
        Me.txtLowerTolerancePattern = New System.Windows.Forms.TextBox()
        Me.txtUpperTolerancePattern = New System.Windows.Forms.TextBox()
        Me.txtPrecisionPattern = New System.Windows.Forms.TextBox()
        Me.lblTargetValue = New System.Windows.Forms.Label()
        Me.lblFixedValue = New System.Windows.Forms.Label()
        Me.cmbTargetValue = New System.Windows.Forms.ComboBox()
        Me.cmbFixedValue = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtName, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 3, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txtValuePattern, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtISOPattern, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLowerTolerancePattern, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtUpperTolerancePattern, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPrecisionPattern, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTargetValue, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFixedValue, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbTargetValue, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbFixedValue, 2, 8)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtName
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtName, 2)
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
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnOK, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'txtValuePattern
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtValuePattern, 2)
        resources.ApplyResources(Me.txtValuePattern, "txtValuePattern")
        Me.txtValuePattern.Name = "txtValuePattern"
        '
        'txtISOPattern
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtISOPattern, 2)
        resources.ApplyResources(Me.txtISOPattern, "txtISOPattern")
        Me.txtISOPattern.Name = "txtISOPattern"
        '
        'txtLowerTolerancePattern
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtLowerTolerancePattern, 2)
        resources.ApplyResources(Me.txtLowerTolerancePattern, "txtLowerTolerancePattern")
        Me.txtLowerTolerancePattern.Name = "txtLowerTolerancePattern"
        '
        'txtUpperTolerancePattern
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtUpperTolerancePattern, 2)
        resources.ApplyResources(Me.txtUpperTolerancePattern, "txtUpperTolerancePattern")
        Me.txtUpperTolerancePattern.Name = "txtUpperTolerancePattern"
        '
        'txtPrecisionPattern
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtPrecisionPattern, 2)
        resources.ApplyResources(Me.txtPrecisionPattern, "txtPrecisionPattern")
        Me.txtPrecisionPattern.Name = "txtPrecisionPattern"
        '
        'lblTargetValue
        '
        resources.ApplyResources(Me.lblTargetValue, "lblTargetValue")
        Me.lblTargetValue.Name = "lblTargetValue"
        '
        'lblFixedValue
        '
        resources.ApplyResources(Me.lblFixedValue, "lblFixedValue")
        Me.lblFixedValue.Name = "lblFixedValue"
        '
        'cmbTargetValue
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbTargetValue, 2)
        resources.ApplyResources(Me.cmbTargetValue, "cmbTargetValue")
        Me.cmbTargetValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTargetValue.FormattingEnabled = True
        Me.cmbTargetValue.Name = "cmbTargetValue"
        '
        'cmbFixedValue
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbFixedValue, 2)
        resources.ApplyResources(Me.cmbFixedValue, "cmbFixedValue")
        Me.cmbFixedValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFixedValue.FormattingEnabled = True
        Me.cmbFixedValue.Name = "cmbFixedValue"
        '
        'frmPatternCalculation
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmPatternCalculation"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtValuePattern As TextBox
    Friend WithEvents txtISOPattern As TextBox
    Friend WithEvents txtLowerTolerancePattern As TextBox
    Friend WithEvents txtUpperTolerancePattern As TextBox
    Friend WithEvents txtPrecisionPattern As TextBox
    Friend WithEvents lblTargetValue As Label
    Friend WithEvents lblFixedValue As Label
    Friend WithEvents cmbTargetValue As ComboBox
    Friend WithEvents cmbFixedValue As ComboBox
End Class
