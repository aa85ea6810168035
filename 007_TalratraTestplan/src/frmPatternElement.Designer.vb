<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPatternElement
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPatternElement))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.chkQuantity = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.chkExport = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkTolerance = New System.Windows.Forms.CheckBox()
        Me.lblDimensionClass = New System.Windows.Forms.Label()
        Me.cmbDimensionClass = New System.Windows.Forms.ComboBox()
        Me.cmbTargetValue = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtName, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkQuantity, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 3, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.chkExport, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.chkTolerance, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDimensionClass, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbDimensionClass, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbTargetValue, 2, 3)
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
        'chkQuantity
        '
        resources.ApplyResources(Me.chkQuantity, "chkQuantity")
        Me.chkQuantity.Name = "chkQuantity"
        Me.chkQuantity.UseVisualStyleBackColor = True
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
        'chkExport
        '
        resources.ApplyResources(Me.chkExport, "chkExport")
        Me.chkExport.Name = "chkExport"
        Me.chkExport.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'chkTolerance
        '
        resources.ApplyResources(Me.chkTolerance, "chkTolerance")
        Me.chkTolerance.Name = "chkTolerance"
        Me.chkTolerance.UseVisualStyleBackColor = True
        '
        'lblDimensionClass
        '
        resources.ApplyResources(Me.lblDimensionClass, "lblDimensionClass")
        Me.lblDimensionClass.Name = "lblDimensionClass"
        '
        'cmbDimensionClass
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbDimensionClass, 2)
        resources.ApplyResources(Me.cmbDimensionClass, "cmbDimensionClass")
        Me.cmbDimensionClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDimensionClass.FormattingEnabled = True
        Me.cmbDimensionClass.Name = "cmbDimensionClass"
        '
        'cmbTargetValue
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbTargetValue, 2)
        resources.ApplyResources(Me.cmbTargetValue, "cmbTargetValue")
        Me.cmbTargetValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTargetValue.FormattingEnabled = True
        Me.cmbTargetValue.Name = "cmbTargetValue"
        '
        'frmPatternElement
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmPatternElement"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents chkQuantity As CheckBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents chkExport As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chkTolerance As CheckBox
    Friend WithEvents lblDimensionClass As Label
    Friend WithEvents cmbDimensionClass As ComboBox
    Friend WithEvents cmbTargetValue As ComboBox
End Class
