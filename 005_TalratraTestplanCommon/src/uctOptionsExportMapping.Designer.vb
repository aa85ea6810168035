Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctOptionsExportMapping
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsExportMapping))
        Me.grpColumns = New System.Windows.Forms.GroupBox()
        Me.tlpColumns = New System.Windows.Forms.TableLayoutPanel()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnDeleteColumn = New System.Windows.Forms.Button()
        Me.btnEditColumn = New System.Windows.Forms.Button()
        Me.btnNewColumn = New System.Windows.Forms.Button()
        Me.lbColumns = New System.Windows.Forms.ListBox()
        Me.grpMapping = New System.Windows.Forms.GroupBox()
        Me.tlpMappings = New System.Windows.Forms.TableLayoutPanel()
        Me.btnDeleteMapping = New System.Windows.Forms.Button()
        Me.btnEditMapping = New System.Windows.Forms.Button()
        Me.lblTestStepTypes = New System.Windows.Forms.Label()
        Me.cmbTestStepTypes = New System.Windows.Forms.ComboBox()
        Me.lvMapping = New System.Windows.Forms.ListView()
        Me.chValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpColumns.SuspendLayout()
        Me.tlpColumns.SuspendLayout()
        Me.grpMapping.SuspendLayout()
        Me.tlpMappings.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpColumns
        '
        Me.grpColumns.Controls.Add(Me.tlpColumns)
        resources.ApplyResources(Me.grpColumns, "grpColumns")
        Me.grpColumns.Name = "grpColumns"
        Me.grpColumns.TabStop = False
        '
        'tlpColumns
        '
        resources.ApplyResources(Me.tlpColumns, "tlpColumns")
        Me.tlpColumns.Controls.Add(Me.btnMoveUp, 3, 4)
        Me.tlpColumns.Controls.Add(Me.btnMoveDown, 3, 5)
        Me.tlpColumns.Controls.Add(Me.btnDeleteColumn, 3, 3)
        Me.tlpColumns.Controls.Add(Me.btnEditColumn, 3, 2)
        Me.tlpColumns.Controls.Add(Me.btnNewColumn, 3, 1)
        Me.tlpColumns.Controls.Add(Me.lbColumns, 1, 1)
        Me.tlpColumns.Name = "tlpColumns"
        '
        'btnMoveUp
        '
        resources.ApplyResources(Me.btnMoveUp, "btnMoveUp")
        Me.btnMoveUp.Image = Global.My.Resources.Resources.up_16
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        resources.ApplyResources(Me.btnMoveDown, "btnMoveDown")
        Me.btnMoveDown.Image = Global.My.Resources.Resources.down_16
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnDeleteColumn
        '
        resources.ApplyResources(Me.btnDeleteColumn, "btnDeleteColumn")
        Me.btnDeleteColumn.Image = Global.My.Resources.Resources.minus_16
        Me.btnDeleteColumn.Name = "btnDeleteColumn"
        Me.btnDeleteColumn.UseVisualStyleBackColor = True
        '
        'btnEditColumn
        '
        resources.ApplyResources(Me.btnEditColumn, "btnEditColumn")
        Me.btnEditColumn.Image = Global.My.Resources.Resources.pencil_16
        Me.btnEditColumn.Name = "btnEditColumn"
        Me.btnEditColumn.UseVisualStyleBackColor = True
        '
        'btnNewColumn
        '
        resources.ApplyResources(Me.btnNewColumn, "btnNewColumn")
        Me.btnNewColumn.Image = Global.My.Resources.Resources.plus_16
        Me.btnNewColumn.Name = "btnNewColumn"
        Me.btnNewColumn.UseVisualStyleBackColor = True
        '
        'lbColumns
        '
        resources.ApplyResources(Me.lbColumns, "lbColumns")
        Me.lbColumns.FormattingEnabled = True
        Me.lbColumns.Name = "lbColumns"
        Me.tlpColumns.SetRowSpan(Me.lbColumns, 5)
        '
        'grpMapping
        '
        Me.grpMapping.Controls.Add(Me.tlpMappings)
        resources.ApplyResources(Me.grpMapping, "grpMapping")
        Me.grpMapping.Name = "grpMapping"
        Me.grpMapping.TabStop = False
        '
        'tlpMappings
        '
        resources.ApplyResources(Me.tlpMappings, "tlpMappings")
        Me.tlpMappings.Controls.Add(Me.lblTestStepTypes, 1, 1)
        Me.tlpMappings.Controls.Add(Me.cmbTestStepTypes, 2, 1)
        Me.tlpMappings.Controls.Add(Me.lvMapping, 1, 3)
        Me.tlpMappings.Controls.Add(Me.btnEditMapping, 4, 3)
        Me.tlpMappings.Controls.Add(Me.btnDeleteMapping, 4, 4)
        Me.tlpMappings.Name = "tlpMappings"
        '
        'btnDeleteMapping
        '
        resources.ApplyResources(Me.btnDeleteMapping, "btnDeleteMapping")
        Me.btnDeleteMapping.Image = Global.My.Resources.Resources.minus_16
        Me.btnDeleteMapping.Name = "btnDeleteMapping"
        Me.btnDeleteMapping.UseVisualStyleBackColor = True
        '
        'btnEditMapping
        '
        resources.ApplyResources(Me.btnEditMapping, "btnEditMapping")
        Me.btnEditMapping.Image = Global.My.Resources.Resources.pencil_16
        Me.btnEditMapping.Name = "btnEditMapping"
        Me.btnEditMapping.UseVisualStyleBackColor = True
        '
        'lblTestStepTypes
        '
        resources.ApplyResources(Me.lblTestStepTypes, "lblTestStepTypes")
        Me.lblTestStepTypes.Name = "lblTestStepTypes"
        '
        'cmbTestStepTypes
        '
        resources.ApplyResources(Me.cmbTestStepTypes, "cmbTestStepTypes")
        Me.cmbTestStepTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTestStepTypes.FormattingEnabled = True
        Me.cmbTestStepTypes.Name = "cmbTestStepTypes"
        '
        'lvMapping
        '
        Me.lvMapping.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chValue, Me.chColumn})
        Me.tlpMappings.SetColumnSpan(Me.lvMapping, 3)
        resources.ApplyResources(Me.lvMapping, "lvMapping")
        Me.lvMapping.FullRowSelect = True
        Me.lvMapping.HideSelection = False
        Me.lvMapping.MultiSelect = False
        Me.lvMapping.Name = "lvMapping"
        Me.tlpMappings.SetRowSpan(Me.lvMapping, 3)
        Me.lvMapping.UseCompatibleStateImageBehavior = False
        Me.lvMapping.View = System.Windows.Forms.View.Details
        '
        'chValue
        '
        resources.ApplyResources(Me.chValue, "chValue")
        '
        'chColumn
        '
        resources.ApplyResources(Me.chColumn, "chColumn")
        '
        'uctOptionsExportMapping
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpMapping)
        Me.Controls.Add(Me.grpColumns)
        Me.Name = "uctOptionsExportMapping"
        Me.grpColumns.ResumeLayout(False)
        Me.tlpColumns.ResumeLayout(False)
        Me.grpMapping.ResumeLayout(False)
        Me.tlpMappings.ResumeLayout(False)
        Me.tlpMappings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpColumns As GroupBox
    Friend WithEvents tlpColumns As TableLayoutPanel
    Friend WithEvents lbColumns As ListBox
    Friend WithEvents btnMoveUp As Button
    Friend WithEvents btnMoveDown As Button
    Friend WithEvents btnDeleteColumn As Button
    Friend WithEvents btnEditColumn As Button
    Friend WithEvents btnNewColumn As Button
    Friend WithEvents grpMapping As GroupBox
    Friend WithEvents tlpMappings As TableLayoutPanel
    Friend WithEvents lblTestStepTypes As Label
    Friend WithEvents cmbTestStepTypes As ComboBox
    Friend WithEvents lvMapping As ListView
    Friend WithEvents chValue As ColumnHeader
    Friend WithEvents chColumn As ColumnHeader
    Friend WithEvents btnDeleteMapping As Button
    Friend WithEvents btnEditMapping As Button
End Class
End Namespace
