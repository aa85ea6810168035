Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctOptionsTables
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsTables))
        Me.grpTableDefinitions = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbTableDefinitions = New System.Windows.Forms.ComboBox()
        Me.btnNewTable = New System.Windows.Forms.Button()
        Me.btnEditTable = New System.Windows.Forms.Button()
        Me.btnDeleteTable = New System.Windows.Forms.Button()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.grpRows = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvRows = New System.Windows.Forms.ListView()
        Me.chRowRank = New System.Windows.Forms.ColumnHeader()
        Me.chRowHeader = New System.Windows.Forms.ColumnHeader()
        Me.chRowValue = New System.Windows.Forms.ColumnHeader()
        Me.btnNewRow = New System.Windows.Forms.Button()
        Me.btnEditRow = New System.Windows.Forms.Button()
        Me.btnDeleteRow = New System.Windows.Forms.Button()
        Me.btnUpRow = New System.Windows.Forms.Button()
        Me.btnDownRow = New System.Windows.Forms.Button()
        Me.grpColumns = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvColumns = New System.Windows.Forms.ListView()
        Me.chRank = New System.Windows.Forms.ColumnHeader()
        Me.chColumnName = New System.Windows.Forms.ColumnHeader()
        Me.chValue = New System.Windows.Forms.ColumnHeader()
        Me.btnNewColumn = New System.Windows.Forms.Button()
        Me.btnEditColumn = New System.Windows.Forms.Button()
        Me.btnDeleteColumn = New System.Windows.Forms.Button()
        Me.btnUpColumn = New System.Windows.Forms.Button()
        Me.btnDownColumn = New System.Windows.Forms.Button()
        Me.grpTableDefinitions.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.grpRows.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.grpColumns.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpTableDefinitions
        '
        Me.grpTableDefinitions.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.grpTableDefinitions, "grpTableDefinitions")
        Me.grpTableDefinitions.Name = "grpTableDefinitions"
        Me.grpTableDefinitions.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.cmbTableDefinitions, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNewTable, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEditTable, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDeleteTable, 4, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'cmbTableDefinitions
        '
        resources.ApplyResources(Me.cmbTableDefinitions, "cmbTableDefinitions")
        Me.cmbTableDefinitions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTableDefinitions.FormattingEnabled = True
        Me.cmbTableDefinitions.Name = "cmbTableDefinitions"
        '
        'btnNewTable
        '
        resources.ApplyResources(Me.btnNewTable, "btnNewTable")
        Me.btnNewTable.Image = My.Resources.Resources.plus_16
        Me.btnNewTable.Name = "btnNewTable"
        Me.btnNewTable.UseVisualStyleBackColor = True
        '
        'btnEditTable
        '
        resources.ApplyResources(Me.btnEditTable, "btnEditTable")
        Me.btnEditTable.Image = My.Resources.Resources.pencil_16
        Me.btnEditTable.Name = "btnEditTable"
        Me.btnEditTable.UseVisualStyleBackColor = True
        '
        'btnDeleteTable
        '
        resources.ApplyResources(Me.btnDeleteTable, "btnDeleteTable")
        Me.btnDeleteTable.Image = My.Resources.Resources.minus_16
        Me.btnDeleteTable.Name = "btnDeleteTable"
        Me.btnDeleteTable.UseVisualStyleBackColor = True
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.grpRows, 0, 2)
        Me.tlpMain.Controls.Add(Me.grpTableDefinitions, 0, 0)
        Me.tlpMain.Controls.Add(Me.grpColumns, 0, 1)
        Me.tlpMain.Name = "tlpMain"
        '
        'grpRows
        '
        Me.grpRows.Controls.Add(Me.TableLayoutPanel3)
        resources.ApplyResources(Me.grpRows, "grpRows")
        Me.grpRows.Name = "grpRows"
        Me.grpRows.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.lvRows, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnNewRow, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnEditRow, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.btnDeleteRow, 3, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.btnUpRow, 3, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.btnDownRow, 3, 5)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'lvRows
        '
        Me.lvRows.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chRowRank, Me.chRowHeader, Me.chRowValue})
        resources.ApplyResources(Me.lvRows, "lvRows")
        Me.lvRows.FullRowSelect = True
        Me.lvRows.HideSelection = False
        Me.lvRows.MultiSelect = False
        Me.lvRows.Name = "lvRows"
        Me.TableLayoutPanel3.SetRowSpan(Me.lvRows, 7)
        Me.lvRows.UseCompatibleStateImageBehavior = False
        Me.lvRows.View = System.Windows.Forms.View.Details
        '
        'chRowRank
        '
        resources.ApplyResources(Me.chRowRank, "chRowRank")
        '
        'chRowHeader
        '
        resources.ApplyResources(Me.chRowHeader, "chRowHeader")
        '
        'chRowValue
        '
        resources.ApplyResources(Me.chRowValue, "chRowValue")
        '
        'btnNewRow
        '
        resources.ApplyResources(Me.btnNewRow, "btnNewRow")
        Me.btnNewRow.Image = My.Resources.Resources.plus_16
        Me.btnNewRow.Name = "btnNewRow"
        Me.btnNewRow.UseVisualStyleBackColor = True
        '
        'btnEditRow
        '
        resources.ApplyResources(Me.btnEditRow, "btnEditRow")
        Me.btnEditRow.Image = My.Resources.Resources.pencil_16
        Me.btnEditRow.Name = "btnEditRow"
        Me.btnEditRow.UseVisualStyleBackColor = True
        '
        'btnDeleteRow
        '
        resources.ApplyResources(Me.btnDeleteRow, "btnDeleteRow")
        Me.btnDeleteRow.Image = My.Resources.Resources.minus_16
        Me.btnDeleteRow.Name = "btnDeleteRow"
        Me.btnDeleteRow.UseVisualStyleBackColor = True
        '
        'btnUpRow
        '
        resources.ApplyResources(Me.btnUpRow, "btnUpRow")
        Me.btnUpRow.Image = My.Resources.Resources.up_16
        Me.btnUpRow.Name = "btnUpRow"
        Me.btnUpRow.UseVisualStyleBackColor = True
        '
        'btnDownRow
        '
        resources.ApplyResources(Me.btnDownRow, "btnDownRow")
        Me.btnDownRow.Image = My.Resources.Resources.down_16
        Me.btnDownRow.Name = "btnDownRow"
        Me.btnDownRow.UseVisualStyleBackColor = True
        '
        'grpColumns
        '
        Me.grpColumns.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.grpColumns, "grpColumns")
        Me.grpColumns.Name = "grpColumns"
        Me.grpColumns.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.lvColumns, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnNewColumn, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnEditColumn, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnDeleteColumn, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnUpColumn, 3, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.btnDownColumn, 3, 5)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'lvColumns
        '
        Me.lvColumns.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chRank, Me.chColumnName, Me.chValue})
        resources.ApplyResources(Me.lvColumns, "lvColumns")
        Me.lvColumns.FullRowSelect = True
        Me.lvColumns.HideSelection = False
        Me.lvColumns.MultiSelect = False
        Me.lvColumns.Name = "lvColumns"
        Me.TableLayoutPanel2.SetRowSpan(Me.lvColumns, 7)
        Me.lvColumns.UseCompatibleStateImageBehavior = False
        Me.lvColumns.View = System.Windows.Forms.View.Details
        '
        'chRank
        '
        resources.ApplyResources(Me.chRank, "chRank")
        '
        'chColumnName
        '
        resources.ApplyResources(Me.chColumnName, "chColumnName")
        '
        'chValue
        '
        resources.ApplyResources(Me.chValue, "chValue")
        '
        'btnNewColumn
        '
        resources.ApplyResources(Me.btnNewColumn, "btnNewColumn")
        Me.btnNewColumn.Image = My.Resources.Resources.plus_16
        Me.btnNewColumn.Name = "btnNewColumn"
        Me.btnNewColumn.UseVisualStyleBackColor = True
        '
        'btnEditColumn
        '
        resources.ApplyResources(Me.btnEditColumn, "btnEditColumn")
        Me.btnEditColumn.Image = My.Resources.Resources.pencil_16
        Me.btnEditColumn.Name = "btnEditColumn"
        Me.btnEditColumn.UseVisualStyleBackColor = True
        '
        'btnDeleteColumn
        '
        resources.ApplyResources(Me.btnDeleteColumn, "btnDeleteColumn")
        Me.btnDeleteColumn.Image = My.Resources.Resources.minus_16
        Me.btnDeleteColumn.Name = "btnDeleteColumn"
        Me.btnDeleteColumn.UseVisualStyleBackColor = True
        '
        'btnUpColumn
        '
        resources.ApplyResources(Me.btnUpColumn, "btnUpColumn")
        Me.btnUpColumn.Image = My.Resources.Resources.up_16
        Me.btnUpColumn.Name = "btnUpColumn"
        Me.btnUpColumn.UseVisualStyleBackColor = True
        '
        'btnDownColumn
        '
        resources.ApplyResources(Me.btnDownColumn, "btnDownColumn")
        Me.btnDownColumn.Image = My.Resources.Resources.down_16
        Me.btnDownColumn.Name = "btnDownColumn"
        Me.btnDownColumn.UseVisualStyleBackColor = True
        '
        'uctOptionsTables
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "uctOptionsTables"
        Me.grpTableDefinitions.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tlpMain.ResumeLayout(False)
        Me.grpRows.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.grpColumns.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpTableDefinitions As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents cmbTableDefinitions As ComboBox
    Friend WithEvents btnNewTable As Button
    Friend WithEvents btnEditTable As Button
    Friend WithEvents btnDeleteTable As Button
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents grpColumns As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents lvColumns As ListView
    Friend WithEvents chColumnName As ColumnHeader
    Friend WithEvents btnNewColumn As Button
    Friend WithEvents btnEditColumn As Button
    Friend WithEvents btnDeleteColumn As Button
    Friend WithEvents btnUpColumn As Button
    Friend WithEvents btnDownColumn As Button
    Friend WithEvents chRank As ColumnHeader
    Friend WithEvents chValue As ColumnHeader
    Friend WithEvents grpRows As GroupBox
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents lvRows As ListView
    Friend WithEvents chRowRank As ColumnHeader
    Friend WithEvents chRowHeader As ColumnHeader
    Friend WithEvents chRowValue As ColumnHeader
    Friend WithEvents btnNewRow As Button
    Friend WithEvents btnEditRow As Button
    Friend WithEvents btnDeleteRow As Button
    Friend WithEvents btnUpRow As Button
    Friend WithEvents btnDownRow As Button
End Class
End Namespace
