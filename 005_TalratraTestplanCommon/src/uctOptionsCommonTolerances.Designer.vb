Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctOptionsCommonTolerances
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsCommonTolerances))
        Me.grpClasses = New System.Windows.Forms.GroupBox()
        Me.btnEditClass = New System.Windows.Forms.Button()
        Me.btnRemoveSet = New System.Windows.Forms.Button()
        Me.btnAddSet = New System.Windows.Forms.Button()
        Me.btnDeleteClass = New System.Windows.Forms.Button()
        Me.btnNewClass = New System.Windows.Forms.Button()
        Me.lblHeaderAssSets = New System.Windows.Forms.Label()
        Me.lblHeaderClass = New System.Windows.Forms.Label()
        Me.lvAssSets = New System.Windows.Forms.ListView()
        Me.chAssSetName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chAssSetDimensionClass = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chAssSetType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvClasses = New System.Windows.Forms.ListView()
        Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpSets = New System.Windows.Forms.GroupBox()
        Me.btnDeleteSet = New System.Windows.Forms.Button()
        Me.btnEditSet = New System.Windows.Forms.Button()
        Me.btnNewSet = New System.Windows.Forms.Button()
        Me.lvSets = New System.Windows.Forms.ListView()
        Me.chSetName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chSetDimensionClass = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chSetDefType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chSetType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.grpClasses.SuspendLayout()
        Me.grpSets.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpClasses
        '
        Me.grpClasses.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.grpClasses, "grpClasses")
        Me.grpClasses.Name = "grpClasses"
        Me.grpClasses.TabStop = False
        '
        'btnEditClass
        '
        Me.btnEditClass.Image = Global.My.Resources.Resources.class_edit
        resources.ApplyResources(Me.btnEditClass, "btnEditClass")
        Me.btnEditClass.Name = "btnEditClass"
        Me.ToolTip1.SetToolTip(Me.btnEditClass, resources.GetString("btnEditClass.ToolTip"))
        Me.btnEditClass.UseVisualStyleBackColor = True
        '
        'btnRemoveSet
        '
        resources.ApplyResources(Me.btnRemoveSet, "btnRemoveSet")
        Me.btnRemoveSet.Image = Global.My.Resources.Resources.set_remove
        Me.btnRemoveSet.Name = "btnRemoveSet"
        Me.ToolTip1.SetToolTip(Me.btnRemoveSet, resources.GetString("btnRemoveSet.ToolTip"))
        Me.btnRemoveSet.UseVisualStyleBackColor = True
        '
        'btnAddSet
        '
        Me.btnAddSet.Image = Global.My.Resources.Resources.set_add
        resources.ApplyResources(Me.btnAddSet, "btnAddSet")
        Me.btnAddSet.Name = "btnAddSet"
        Me.ToolTip1.SetToolTip(Me.btnAddSet, resources.GetString("btnAddSet.ToolTip"))
        Me.btnAddSet.UseVisualStyleBackColor = True
        '
        'btnDeleteClass
        '
        Me.btnDeleteClass.Image = Global.My.Resources.Resources.class_delete
        resources.ApplyResources(Me.btnDeleteClass, "btnDeleteClass")
        Me.btnDeleteClass.Name = "btnDeleteClass"
        Me.ToolTip1.SetToolTip(Me.btnDeleteClass, resources.GetString("btnDeleteClass.ToolTip"))
        Me.btnDeleteClass.UseVisualStyleBackColor = True
        '
        'btnNewClass
        '
        Me.btnNewClass.Image = Global.My.Resources.Resources.class_new
        resources.ApplyResources(Me.btnNewClass, "btnNewClass")
        Me.btnNewClass.Name = "btnNewClass"
        Me.ToolTip1.SetToolTip(Me.btnNewClass, resources.GetString("btnNewClass.ToolTip"))
        Me.btnNewClass.UseVisualStyleBackColor = True
        '
        'lblHeaderAssSets
        '
        resources.ApplyResources(Me.lblHeaderAssSets, "lblHeaderAssSets")
        Me.lblHeaderAssSets.Name = "lblHeaderAssSets"
        '
        'lblHeaderClass
        '
        resources.ApplyResources(Me.lblHeaderClass, "lblHeaderClass")
        Me.lblHeaderClass.Name = "lblHeaderClass"
        '
        'lvAssSets
        '
        Me.lvAssSets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chAssSetName, Me.chAssSetDimensionClass, Me.chAssSetType})
        resources.ApplyResources(Me.lvAssSets, "lvAssSets")
        Me.lvAssSets.FullRowSelect = True
        Me.lvAssSets.HideSelection = False
        Me.lvAssSets.MultiSelect = False
        Me.lvAssSets.Name = "lvAssSets"
        Me.TableLayoutPanel2.SetRowSpan(Me.lvAssSets, 6)
        Me.lvAssSets.UseCompatibleStateImageBehavior = False
        Me.lvAssSets.View = System.Windows.Forms.View.Details
        '
        'chAssSetName
        '
        resources.ApplyResources(Me.chAssSetName, "chAssSetName")
        '
        'chAssSetDimensionClass
        '
        resources.ApplyResources(Me.chAssSetDimensionClass, "chAssSetDimensionClass")
        '
        'chAssSetType
        '
        resources.ApplyResources(Me.chAssSetType, "chAssSetType")
        '
        'lvClasses
        '
        Me.lvClasses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chType})
        resources.ApplyResources(Me.lvClasses, "lvClasses")
        Me.lvClasses.FullRowSelect = True
        Me.lvClasses.HideSelection = False
        Me.lvClasses.MultiSelect = False
        Me.lvClasses.Name = "lvClasses"
        Me.TableLayoutPanel2.SetRowSpan(Me.lvClasses, 6)
        Me.lvClasses.UseCompatibleStateImageBehavior = False
        Me.lvClasses.View = System.Windows.Forms.View.Details
        '
        'chName
        '
        resources.ApplyResources(Me.chName, "chName")
        '
        'chType
        '
        resources.ApplyResources(Me.chType, "chType")
        '
        'grpSets
        '
        Me.grpSets.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.grpSets, "grpSets")
        Me.grpSets.Name = "grpSets"
        Me.grpSets.TabStop = False
        '
        'btnDeleteSet
        '
        Me.btnDeleteSet.Image = Global.My.Resources.Resources.set_delete
        resources.ApplyResources(Me.btnDeleteSet, "btnDeleteSet")
        Me.btnDeleteSet.Name = "btnDeleteSet"
        Me.ToolTip1.SetToolTip(Me.btnDeleteSet, resources.GetString("btnDeleteSet.ToolTip"))
        Me.btnDeleteSet.UseVisualStyleBackColor = True
        '
        'btnEditSet
        '
        Me.btnEditSet.Image = Global.My.Resources.Resources.set_edit
        resources.ApplyResources(Me.btnEditSet, "btnEditSet")
        Me.btnEditSet.Name = "btnEditSet"
        Me.ToolTip1.SetToolTip(Me.btnEditSet, resources.GetString("btnEditSet.ToolTip"))
        Me.btnEditSet.UseVisualStyleBackColor = True
        '
        'btnNewSet
        '
        Me.btnNewSet.Image = Global.My.Resources.Resources.set_new
        resources.ApplyResources(Me.btnNewSet, "btnNewSet")
        Me.btnNewSet.Name = "btnNewSet"
        Me.ToolTip1.SetToolTip(Me.btnNewSet, resources.GetString("btnNewSet.ToolTip"))
        Me.btnNewSet.UseVisualStyleBackColor = True
        '
        'lvSets
        '
        Me.lvSets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chSetName, Me.chSetDimensionClass, Me.chSetDefType, Me.chSetType})
        resources.ApplyResources(Me.lvSets, "lvSets")
        Me.lvSets.FullRowSelect = True
        Me.lvSets.HideSelection = False
        Me.lvSets.MultiSelect = False
        Me.lvSets.Name = "lvSets"
        Me.TableLayoutPanel1.SetRowSpan(Me.lvSets, 4)
        Me.lvSets.UseCompatibleStateImageBehavior = False
        Me.lvSets.View = System.Windows.Forms.View.Details
        '
        'chSetName
        '
        resources.ApplyResources(Me.chSetName, "chSetName")
        '
        'chSetDimensionClass
        '
        resources.ApplyResources(Me.chSetDimensionClass, "chSetDimensionClass")
        '
        'chSetDefType
        '
        resources.ApplyResources(Me.chSetDefType, "chSetDefType")
        '
        'chSetType
        '
        resources.ApplyResources(Me.chSetType, "chSetType")
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnNewSet, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lvSets, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDeleteSet, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEditSet, 3, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.lblHeaderAssSets, 5, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnRemoveSet, 3, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.btnEditClass, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.btnAddSet, 3, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.lvAssSets, 5, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnDeleteClass, 3, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lblHeaderClass, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lvClasses, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnNewClass, 3, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uctOptionsCommonTolerances
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpSets)
        Me.Controls.Add(Me.grpClasses)
        Me.Name = "uctOptionsCommonTolerances"
        Me.grpClasses.ResumeLayout(False)
        Me.grpSets.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpClasses As GroupBox
    Friend WithEvents grpSets As GroupBox
    Friend WithEvents lvAssSets As ListView
    Friend WithEvents lvClasses As ListView
    Friend WithEvents lblHeaderClass As Label
    Friend WithEvents chName As ColumnHeader
    Friend WithEvents chType As ColumnHeader
    Friend WithEvents lblHeaderAssSets As Label
    Friend WithEvents chAssSetName As ColumnHeader
    Friend WithEvents chAssSetDimensionClass As ColumnHeader
    Friend WithEvents chAssSetType As ColumnHeader
    Friend WithEvents btnRemoveSet As Button
    Friend WithEvents btnAddSet As Button
    Friend WithEvents btnDeleteClass As Button
    Friend WithEvents btnNewClass As Button
    Friend WithEvents btnDeleteSet As Button
    Friend WithEvents btnEditSet As Button
    Friend WithEvents btnNewSet As Button
    Friend WithEvents lvSets As ListView
    Friend WithEvents chSetName As ColumnHeader
    Friend WithEvents chSetDimensionClass As ColumnHeader
    Friend WithEvents chSetDefType As ColumnHeader
    Friend WithEvents btnEditClass As Button
    Friend WithEvents chSetType As ColumnHeader
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
End Namespace
