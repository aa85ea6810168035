Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditToleranceSet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditToleranceSet))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblDimensionClass = New System.Windows.Forms.Label()
        Me.lblDefinitionType = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cmbDimensionClass = New System.Windows.Forms.ComboBox()
        Me.cmbDefinitionType = New System.Windows.Forms.ComboBox()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.panRows = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.cmbUnit = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lblName, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDimensionClass, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDefinitionType, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblType, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtName, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbDimensionClass, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbDefinitionType, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbType, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.panRows, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 4, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 2, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.lblUnit, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbUnit, 2, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'lblDimensionClass
        '
        resources.ApplyResources(Me.lblDimensionClass, "lblDimensionClass")
        Me.lblDimensionClass.Name = "lblDimensionClass"
        '
        'lblDefinitionType
        '
        resources.ApplyResources(Me.lblDefinitionType, "lblDefinitionType")
        Me.lblDefinitionType.Name = "lblDefinitionType"
        '
        'lblType
        '
        resources.ApplyResources(Me.lblType, "lblType")
        Me.lblType.Name = "lblType"
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        '
        'cmbDimensionClass
        '
        resources.ApplyResources(Me.cmbDimensionClass, "cmbDimensionClass")
        Me.cmbDimensionClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDimensionClass.FormattingEnabled = True
        Me.cmbDimensionClass.Name = "cmbDimensionClass"
        '
        'cmbDefinitionType
        '
        resources.ApplyResources(Me.cmbDefinitionType, "cmbDefinitionType")
        Me.cmbDefinitionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefinitionType.FormattingEnabled = True
        Me.cmbDefinitionType.Name = "cmbDefinitionType"
        '
        'cmbType
        '
        resources.ApplyResources(Me.cmbType, "cmbType")
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Name = "cmbType"
        '
        'panRows
        '
        resources.ApplyResources(Me.panRows, "panRows")
        Me.TableLayoutPanel1.SetColumnSpan(Me.panRows, 4)
        Me.panRows.Name = "panRows"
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
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnOK, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblUnit
        '
        resources.ApplyResources(Me.lblUnit, "lblUnit")
        Me.lblUnit.Name = "lblUnit"
        '
        'cmbUnit
        '
        resources.ApplyResources(Me.cmbUnit, "cmbUnit")
        Me.cmbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnit.FormattingEnabled = True
        Me.cmbUnit.Name = "cmbUnit"
        '
        'frmEditToleranceSet
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmEditToleranceSet"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblDimensionClass As System.Windows.Forms.Label
    Friend WithEvents lblDefinitionType As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cmbDimensionClass As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDefinitionType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents panRows As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblUnit As System.Windows.Forms.Label
    Friend WithEvents cmbUnit As System.Windows.Forms.ComboBox
End Class
End Namespace
