<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class uctExportPatternEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctExportPatternEditor))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tlpManage = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbPattern = New System.Windows.Forms.ComboBox()
        Me.btnNewPattern = New System.Windows.Forms.Button()
        Me.btnEditPattern = New System.Windows.Forms.Button()
        Me.btnDeletePattern = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnSaveAs = New System.Windows.Forms.Button()
        Me.lblEndMarker = New System.Windows.Forms.Label()
        Me.txtEndMarker = New System.Windows.Forms.TextBox()
        Me.grpConditions = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnConditionDelete = New System.Windows.Forms.Button()
        Me.btnConditionEdit = New System.Windows.Forms.Button()
        Me.btnNewCondition = New System.Windows.Forms.Button()
        Me.lvConditions = New System.Windows.Forms.ListView()
        Me.chConditionType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chConditionValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chConditionNegate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpElements = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvElements = New System.Windows.Forms.ListView()
        Me.chElementPosition = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chElementName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chElementExport = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chElementQuantity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chTolerance = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chDimensionClass = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnNewElement = New System.Windows.Forms.Button()
        Me.btnEditElement = New System.Windows.Forms.Button()
        Me.btnDeleteElement = New System.Windows.Forms.Button()
        Me.btnElementUp = New System.Windows.Forms.Button()
        Me.btnElementDown = New System.Windows.Forms.Button()
        Me.grpCalculatedValues = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvCalculatedValues = New System.Windows.Forms.ListView()
        Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chPattern = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chTarget = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnNewCalculatedValue = New System.Windows.Forms.Button()
        Me.btnDeleteCalculatedValue = New System.Windows.Forms.Button()
        Me.btnEditCalculatedValue = New System.Windows.Forms.Button()
        Me.tlpMain.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tlpManage.SuspendLayout()
        Me.grpConditions.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpElements.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpCalculatedValues.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.GroupBox1, 1, 1)
        Me.tlpMain.Controls.Add(Me.grpConditions, 1, 3)
        Me.tlpMain.Controls.Add(Me.grpElements, 1, 5)
        Me.tlpMain.Controls.Add(Me.grpCalculatedValues, 1, 7)
        Me.tlpMain.Name = "tlpMain"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tlpManage)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'tlpManage
        '
        resources.ApplyResources(Me.tlpManage, "tlpManage")
        Me.tlpManage.Controls.Add(Me.cmbPattern, 0, 0)
        Me.tlpManage.Controls.Add(Me.btnNewPattern, 2, 0)
        Me.tlpManage.Controls.Add(Me.btnEditPattern, 3, 0)
        Me.tlpManage.Controls.Add(Me.btnDeletePattern, 4, 0)
        Me.tlpManage.Controls.Add(Me.btnSave, 2, 1)
        Me.tlpManage.Controls.Add(Me.btnSaveAs, 3, 1)
        Me.tlpManage.Controls.Add(Me.lblEndMarker, 0, 1)
        Me.tlpManage.Controls.Add(Me.txtEndMarker, 1, 1)
        Me.tlpManage.Name = "tlpManage"
        '
        'cmbPattern
        '
        Me.tlpManage.SetColumnSpan(Me.cmbPattern, 2)
        resources.ApplyResources(Me.cmbPattern, "cmbPattern")
        Me.cmbPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPattern.FormattingEnabled = True
        Me.cmbPattern.Name = "cmbPattern"
        '
        'btnNewPattern
        '
        resources.ApplyResources(Me.btnNewPattern, "btnNewPattern")
        Me.btnNewPattern.Image = My.Resources.Resources.plus_16
        Me.btnNewPattern.Name = "btnNewPattern"
        Me.btnNewPattern.UseVisualStyleBackColor = True
        '
        'btnEditPattern
        '
        resources.ApplyResources(Me.btnEditPattern, "btnEditPattern")
        Me.btnEditPattern.Image = My.Resources.Resources.pencil_16
        Me.btnEditPattern.Name = "btnEditPattern"
        Me.btnEditPattern.UseVisualStyleBackColor = True
        '
        'btnDeletePattern
        '
        resources.ApplyResources(Me.btnDeletePattern, "btnDeletePattern")
        Me.btnDeletePattern.Image = My.Resources.Resources.minus_16
        Me.btnDeletePattern.Name = "btnDeletePattern"
        Me.btnDeletePattern.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Image = My.Resources.Resources.save_16
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Image = My.Resources.Resources.saveas_16
        resources.ApplyResources(Me.btnSaveAs, "btnSaveAs")
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.UseVisualStyleBackColor = True
        '
        'lblEndMarker
        '
        resources.ApplyResources(Me.lblEndMarker, "lblEndMarker")
        Me.lblEndMarker.Name = "lblEndMarker"
        '
        'txtEndMarker
        '
        resources.ApplyResources(Me.txtEndMarker, "txtEndMarker")
        Me.txtEndMarker.Name = "txtEndMarker"
        '
        'grpConditions
        '
        Me.grpConditions.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.grpConditions, "grpConditions")
        Me.grpConditions.Name = "grpConditions"
        Me.grpConditions.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnConditionDelete, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnConditionEdit, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNewCondition, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lvConditions, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnConditionDelete
        '
        Me.btnConditionDelete.Image = My.Resources.Resources.minus_16
        resources.ApplyResources(Me.btnConditionDelete, "btnConditionDelete")
        Me.btnConditionDelete.Name = "btnConditionDelete"
        Me.btnConditionDelete.UseVisualStyleBackColor = True
        '
        'btnConditionEdit
        '
        Me.btnConditionEdit.Image = My.Resources.Resources.pencil_16
        resources.ApplyResources(Me.btnConditionEdit, "btnConditionEdit")
        Me.btnConditionEdit.Name = "btnConditionEdit"
        Me.btnConditionEdit.UseVisualStyleBackColor = True
        '
        'btnNewCondition
        '
        Me.btnNewCondition.Image = My.Resources.Resources.plus_16
        resources.ApplyResources(Me.btnNewCondition, "btnNewCondition")
        Me.btnNewCondition.Name = "btnNewCondition"
        Me.btnNewCondition.UseVisualStyleBackColor = True
        '
        'lvConditions
        '
        Me.lvConditions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chConditionType, Me.chConditionValue, Me.chConditionNegate})
        resources.ApplyResources(Me.lvConditions, "lvConditions")
        Me.lvConditions.FullRowSelect = True
        Me.lvConditions.HideSelection = False
        Me.lvConditions.MultiSelect = False
        Me.lvConditions.Name = "lvConditions"
        Me.TableLayoutPanel1.SetRowSpan(Me.lvConditions, 2)
        Me.lvConditions.UseCompatibleStateImageBehavior = False
        Me.lvConditions.View = System.Windows.Forms.View.Details
        '
        'chConditionType
        '
        resources.ApplyResources(Me.chConditionType, "chConditionType")
        '
        'chConditionValue
        '
        resources.ApplyResources(Me.chConditionValue, "chConditionValue")
        '
        'chConditionNegate
        '
        resources.ApplyResources(Me.chConditionNegate, "chConditionNegate")
        '
        'grpElements
        '
        Me.grpElements.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.grpElements, "grpElements")
        Me.grpElements.Name = "grpElements"
        Me.grpElements.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.lvElements, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnNewElement, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnEditElement, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnDeleteElement, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnElementUp, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnElementDown, 2, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'lvElements
        '
        Me.lvElements.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chElementPosition, Me.chElementName, Me.chElementExport, Me.chElementQuantity, Me.chTolerance, Me.chDimensionClass, Me.chValue})
        resources.ApplyResources(Me.lvElements, "lvElements")
        Me.lvElements.FullRowSelect = True
        Me.lvElements.HideSelection = False
        Me.lvElements.MultiSelect = False
        Me.lvElements.Name = "lvElements"
        Me.TableLayoutPanel2.SetRowSpan(Me.lvElements, 3)
        Me.lvElements.UseCompatibleStateImageBehavior = False
        Me.lvElements.View = System.Windows.Forms.View.Details
        '
        'chElementPosition
        '
        resources.ApplyResources(Me.chElementPosition, "chElementPosition")
        '
        'chElementName
        '
        resources.ApplyResources(Me.chElementName, "chElementName")
        '
        'chElementExport
        '
        resources.ApplyResources(Me.chElementExport, "chElementExport")
        '
        'chElementQuantity
        '
        resources.ApplyResources(Me.chElementQuantity, "chElementQuantity")
        '
        'chTolerance
        '
        resources.ApplyResources(Me.chTolerance, "chTolerance")
        '
        'chDimensionClass
        '
        resources.ApplyResources(Me.chDimensionClass, "chDimensionClass")
        '
        'chValue
        '
        resources.ApplyResources(Me.chValue, "chValue")
        '
        'btnNewElement
        '
        Me.btnNewElement.Image = My.Resources.Resources.plus_16
        resources.ApplyResources(Me.btnNewElement, "btnNewElement")
        Me.btnNewElement.Name = "btnNewElement"
        Me.btnNewElement.UseVisualStyleBackColor = True
        '
        'btnEditElement
        '
        Me.btnEditElement.Image = My.Resources.Resources.pencil_16
        resources.ApplyResources(Me.btnEditElement, "btnEditElement")
        Me.btnEditElement.Name = "btnEditElement"
        Me.btnEditElement.UseVisualStyleBackColor = True
        '
        'btnDeleteElement
        '
        Me.btnDeleteElement.Image = My.Resources.Resources.minus_16
        resources.ApplyResources(Me.btnDeleteElement, "btnDeleteElement")
        Me.btnDeleteElement.Name = "btnDeleteElement"
        Me.btnDeleteElement.UseVisualStyleBackColor = True
        '
        'btnElementUp
        '
        Me.btnElementUp.Image = My.Resources.Resources.up_16
        resources.ApplyResources(Me.btnElementUp, "btnElementUp")
        Me.btnElementUp.Name = "btnElementUp"
        Me.btnElementUp.UseVisualStyleBackColor = True
        '
        'btnElementDown
        '
        Me.btnElementDown.Image = My.Resources.Resources.down_16
        resources.ApplyResources(Me.btnElementDown, "btnElementDown")
        Me.btnElementDown.Name = "btnElementDown"
        Me.btnElementDown.UseVisualStyleBackColor = True
        '
        'grpCalculatedValues
        '
        Me.grpCalculatedValues.Controls.Add(Me.TableLayoutPanel3)
        resources.ApplyResources(Me.grpCalculatedValues, "grpCalculatedValues")
        Me.grpCalculatedValues.Name = "grpCalculatedValues"
        Me.grpCalculatedValues.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.lvCalculatedValues, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnNewCalculatedValue, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnDeleteCalculatedValue, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnEditCalculatedValue, 2, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'lvCalculatedValues
        '
        Me.lvCalculatedValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chPattern, Me.chTarget})
        resources.ApplyResources(Me.lvCalculatedValues, "lvCalculatedValues")
        Me.lvCalculatedValues.FullRowSelect = True
        Me.lvCalculatedValues.HideSelection = False
        Me.lvCalculatedValues.MultiSelect = False
        Me.lvCalculatedValues.Name = "lvCalculatedValues"
        Me.TableLayoutPanel3.SetRowSpan(Me.lvCalculatedValues, 2)
        Me.lvCalculatedValues.UseCompatibleStateImageBehavior = False
        Me.lvCalculatedValues.View = System.Windows.Forms.View.Details
        '
        'chName
        '
        resources.ApplyResources(Me.chName, "chName")
        '
        'chPattern
        '
        resources.ApplyResources(Me.chPattern, "chPattern")
        '
        'chTarget
        '
        resources.ApplyResources(Me.chTarget, "chTarget")
        '
        'btnNewCalculatedValue
        '
        Me.btnNewCalculatedValue.Image = My.Resources.Resources.plus_16
        resources.ApplyResources(Me.btnNewCalculatedValue, "btnNewCalculatedValue")
        Me.btnNewCalculatedValue.Name = "btnNewCalculatedValue"
        Me.btnNewCalculatedValue.UseVisualStyleBackColor = True
        '
        'btnDeleteCalculatedValue
        '
        Me.btnDeleteCalculatedValue.Image = My.Resources.Resources.minus_16
        resources.ApplyResources(Me.btnDeleteCalculatedValue, "btnDeleteCalculatedValue")
        Me.btnDeleteCalculatedValue.Name = "btnDeleteCalculatedValue"
        Me.btnDeleteCalculatedValue.UseVisualStyleBackColor = True
        '
        'btnEditCalculatedValue
        '
        Me.btnEditCalculatedValue.Image = My.Resources.Resources.pencil_16
        resources.ApplyResources(Me.btnEditCalculatedValue, "btnEditCalculatedValue")
        Me.btnEditCalculatedValue.Name = "btnEditCalculatedValue"
        Me.btnEditCalculatedValue.UseVisualStyleBackColor = True
        '
        'uctExportPatternEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "uctExportPatternEditor"
        Me.tlpMain.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tlpManage.ResumeLayout(False)
        Me.tlpManage.PerformLayout()
        Me.grpConditions.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpElements.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.grpCalculatedValues.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpMain As Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents grpConditions As Windows.Forms.GroupBox
    Friend WithEvents grpElements As Windows.Forms.GroupBox
    Friend WithEvents grpCalculatedValues As Windows.Forms.GroupBox
    Friend WithEvents tlpManage As Windows.Forms.TableLayoutPanel
    Friend WithEvents cmbPattern As Windows.Forms.ComboBox
    Friend WithEvents btnNewPattern As Windows.Forms.Button
    Friend WithEvents btnEditPattern As Windows.Forms.Button
    Friend WithEvents btnDeletePattern As Windows.Forms.Button
    Friend WithEvents btnSave As Windows.Forms.Button
    Friend WithEvents btnSaveAs As Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As Windows.Forms.TableLayoutPanel
    Friend WithEvents lvConditions As Windows.Forms.ListView
    Friend WithEvents chConditionType As Windows.Forms.ColumnHeader
    Friend WithEvents chConditionValue As Windows.Forms.ColumnHeader
    Friend WithEvents chConditionNegate As Windows.Forms.ColumnHeader
    Friend WithEvents btnNewCondition As Windows.Forms.Button
    Friend WithEvents btnConditionEdit As Windows.Forms.Button
    Friend WithEvents btnConditionDelete As Windows.Forms.Button
    Friend WithEvents lvElements As Windows.Forms.ListView
    Friend WithEvents chElementPosition As Windows.Forms.ColumnHeader
    Friend WithEvents chElementName As Windows.Forms.ColumnHeader
    Friend WithEvents chElementExport As Windows.Forms.ColumnHeader
    Friend WithEvents chElementQuantity As Windows.Forms.ColumnHeader
    Friend WithEvents chTolerance As Windows.Forms.ColumnHeader
    Friend WithEvents btnNewElement As Windows.Forms.Button
    Friend WithEvents btnEditElement As Windows.Forms.Button
    Friend WithEvents btnDeleteElement As Windows.Forms.Button
    Friend WithEvents btnElementUp As Windows.Forms.Button
    Friend WithEvents btnElementDown As Windows.Forms.Button
    Friend WithEvents lvCalculatedValues As Windows.Forms.ListView
    Friend WithEvents chName As Windows.Forms.ColumnHeader
    Friend WithEvents chPattern As Windows.Forms.ColumnHeader
    Friend WithEvents btnNewCalculatedValue As Windows.Forms.Button
    Friend WithEvents btnEditCalculatedValue As Windows.Forms.Button
    Friend WithEvents btnDeleteCalculatedValue As Windows.Forms.Button
    Friend WithEvents chDimensionClass As Windows.Forms.ColumnHeader
    Friend WithEvents lblEndMarker As Windows.Forms.Label
    Friend WithEvents txtEndMarker As Windows.Forms.TextBox
    Friend WithEvents chValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents chTarget As System.Windows.Forms.ColumnHeader
End Class
