Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProperty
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProperty))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnNewValue = New System.Windows.Forms.Button()
        Me.lblDisplayName = New System.Windows.Forms.Label()
        Me.lblPropertyType = New System.Windows.Forms.Label()
        Me.txtDisplayName = New System.Windows.Forms.TextBox()
        Me.cmbPropertyType = New System.Windows.Forms.ComboBox()
        Me.lblTestStepType = New System.Windows.Forms.Label()
        Me.cmbTestStepType = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblListValues = New System.Windows.Forms.Label()
        Me.btnEditValue = New System.Windows.Forms.Button()
        Me.btnDeleteValue = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.lblCalculationName = New System.Windows.Forms.Label()
        Me.txtCalculationName = New System.Windows.Forms.TextBox()
        Me.lvValues = New System.Windows.Forms.ListView()
        Me.chId = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chDisplayText = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnNewValue, 4, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDisplayName, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPropertyType, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDisplayName, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbPropertyType, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTestStepType, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbTestStepType, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 18)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 1, 18)
        Me.TableLayoutPanel1.Controls.Add(Me.lblListValues, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEditValue, 4, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDeleteValue, 4, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMoveUp, 4, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMoveDown, 4, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCalculationName, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCalculationName, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lvValues, 1, 10)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnNewValue
        '
        resources.ApplyResources(Me.btnNewValue, "btnNewValue")
        Me.btnNewValue.Image = My.Resources.plus_16
        Me.btnNewValue.Name = "btnNewValue"
        Me.btnNewValue.UseVisualStyleBackColor = True
        '
        'lblDisplayName
        '
        resources.ApplyResources(Me.lblDisplayName, "lblDisplayName")
        Me.lblDisplayName.Name = "lblDisplayName"
        '
        'lblPropertyType
        '
        resources.ApplyResources(Me.lblPropertyType, "lblPropertyType")
        Me.lblPropertyType.Name = "lblPropertyType"
        '
        'txtDisplayName
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtDisplayName, 4)
        resources.ApplyResources(Me.txtDisplayName, "txtDisplayName")
        Me.txtDisplayName.Name = "txtDisplayName"
        '
        'cmbPropertyType
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbPropertyType, 4)
        resources.ApplyResources(Me.cmbPropertyType, "cmbPropertyType")
        Me.cmbPropertyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPropertyType.FormattingEnabled = True
        Me.cmbPropertyType.Name = "cmbPropertyType"
        '
        'lblTestStepType
        '
        resources.ApplyResources(Me.lblTestStepType, "lblTestStepType")
        Me.lblTestStepType.Name = "lblTestStepType"
        '
        'cmbTestStepType
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbTestStepType, 4)
        resources.ApplyResources(Me.cmbTestStepType, "cmbTestStepType")
        Me.cmbTestStepType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTestStepType.FormattingEnabled = True
        Me.cmbTestStepType.Name = "cmbTestStepType"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnCancel, 3)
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
        'lblListValues
        '
        resources.ApplyResources(Me.lblListValues, "lblListValues")
        Me.lblListValues.Name = "lblListValues"
        '
        'btnEditValue
        '
        resources.ApplyResources(Me.btnEditValue, "btnEditValue")
        Me.btnEditValue.Image = My.Resources.pencil_16
        Me.btnEditValue.Name = "btnEditValue"
        Me.btnEditValue.UseVisualStyleBackColor = True
        '
        'btnDeleteValue
        '
        resources.ApplyResources(Me.btnDeleteValue, "btnDeleteValue")
        Me.btnDeleteValue.Image = My.Resources.minus_16
        Me.btnDeleteValue.Name = "btnDeleteValue"
        Me.btnDeleteValue.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        resources.ApplyResources(Me.btnMoveUp, "btnMoveUp")
        Me.btnMoveUp.Image = My.Resources.up_16
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        resources.ApplyResources(Me.btnMoveDown, "btnMoveDown")
        Me.btnMoveDown.Image = My.Resources.down_16
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'lblCalculationName
        '
        resources.ApplyResources(Me.lblCalculationName, "lblCalculationName")
        Me.lblCalculationName.Name = "lblCalculationName"
        '
        'txtCalculationName
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtCalculationName, 4)
        resources.ApplyResources(Me.txtCalculationName, "txtCalculationName")
        Me.txtCalculationName.Name = "txtCalculationName"
        '
        'lvValues
        '
        Me.lvValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chId, Me.chDisplayText})
        Me.TableLayoutPanel1.SetColumnSpan(Me.lvValues, 2)
        resources.ApplyResources(Me.lvValues, "lvValues")
        Me.lvValues.FullRowSelect = True
        Me.lvValues.MultiSelect = False
        Me.lvValues.Name = "lvValues"
        Me.TableLayoutPanel1.SetRowSpan(Me.lvValues, 7)
        Me.lvValues.UseCompatibleStateImageBehavior = False
        Me.lvValues.View = System.Windows.Forms.View.Details
        '
        'chId
        '
        resources.ApplyResources(Me.chId, "chId")
        '
        'chDisplayText
        '
        resources.ApplyResources(Me.chDisplayText, "chDisplayText")
        '
        'frmProperty
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmProperty"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblDisplayName As Label
    Friend WithEvents lblPropertyType As Label
    Friend WithEvents txtDisplayName As TextBox
    Friend WithEvents cmbPropertyType As ComboBox
    Friend WithEvents lblTestStepType As Label
    Friend WithEvents cmbTestStepType As ComboBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents lblListValues As Label
    Friend WithEvents btnNewValue As Button
    Friend WithEvents btnEditValue As Button
    Friend WithEvents btnDeleteValue As Button
    Friend WithEvents btnMoveUp As Button
    Friend WithEvents btnMoveDown As Button
    Friend WithEvents lblCalculationName As Label
    Friend WithEvents txtCalculationName As TextBox
    Friend WithEvents lvValues As ListView
    Friend WithEvents chId As ColumnHeader
    Friend WithEvents chDisplayText As ColumnHeader
End Class
End Namespace
