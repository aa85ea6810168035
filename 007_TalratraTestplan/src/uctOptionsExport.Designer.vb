<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctOptionsExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsExport))
        Me.grpCommon = New System.Windows.Forms.GroupBox()
        Me.tlpCommon = New System.Windows.Forms.TableLayoutPanel()
        Me.lblHeaderRow = New System.Windows.Forms.Label()
        Me.chkIncludeHeader = New System.Windows.Forms.CheckBox()
        Me.lblMultiValueSeparator = New System.Windows.Forms.Label()
        Me.txtMultiValueSeparator = New System.Windows.Forms.TextBox()
        Me.lblPrecision = New System.Windows.Forms.Label()
        Me.rdbUseUnitPrecision = New System.Windows.Forms.RadioButton()
        Me.rdbUseTolerancePrecision = New System.Windows.Forms.RadioButton()
        Me.lblExportFolder = New System.Windows.Forms.Label()
        Me.chkExportFolder = New System.Windows.Forms.CheckBox()
        Me.lblUpdateProjectParameters = New System.Windows.Forms.Label()
        Me.chkUpdateProjectParameter = New System.Windows.Forms.CheckBox()
        Me.txtChamferPattern = New System.Windows.Forms.TextBox()
        Me.grpProperties = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvProperties = New System.Windows.Forms.ListView()
        Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chInternalName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chSource = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chRowIndex = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.grpPattern = New System.Windows.Forms.GroupBox()
        Me.tlpPattern = New System.Windows.Forms.TableLayoutPanel()
        Me.lblChamferPattern2 = New System.Windows.Forms.Label()
        Me.rdbChamferExpert = New System.Windows.Forms.RadioButton()
        Me.rdbChamferAutomatic = New System.Windows.Forms.RadioButton()
        Me.lblThreadPattern = New System.Windows.Forms.Label()
        Me.rdbThreadExpert = New System.Windows.Forms.RadioButton()
        Me.rdbThreadAutomatic = New System.Windows.Forms.RadioButton()
        Me.btnDefineChamferPattern = New System.Windows.Forms.Button()
        Me.btnDefineThreatPattern = New System.Windows.Forms.Button()
        Me.grpCommon.SuspendLayout()
        Me.tlpCommon.SuspendLayout()
        Me.grpProperties.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpPattern.SuspendLayout()
        Me.tlpPattern.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpCommon
        '
        Me.grpCommon.Controls.Add(Me.tlpCommon)
        resources.ApplyResources(Me.grpCommon, "grpCommon")
        Me.grpCommon.Name = "grpCommon"
        Me.grpCommon.TabStop = False
        '
        'tlpCommon
        '
        resources.ApplyResources(Me.tlpCommon, "tlpCommon")
        Me.tlpCommon.Controls.Add(Me.lblHeaderRow, 1, 1)
        Me.tlpCommon.Controls.Add(Me.chkIncludeHeader, 2, 1)
        Me.tlpCommon.Controls.Add(Me.lblMultiValueSeparator, 1, 2)
        Me.tlpCommon.Controls.Add(Me.txtMultiValueSeparator, 2, 2)
        Me.tlpCommon.Controls.Add(Me.lblPrecision, 1, 3)
        Me.tlpCommon.Controls.Add(Me.rdbUseUnitPrecision, 2, 3)
        Me.tlpCommon.Controls.Add(Me.rdbUseTolerancePrecision, 2, 4)
        Me.tlpCommon.Controls.Add(Me.lblExportFolder, 1, 0)
        Me.tlpCommon.Controls.Add(Me.chkExportFolder, 2, 0)
        Me.tlpCommon.Controls.Add(Me.lblUpdateProjectParameters, 1, 5)
        Me.tlpCommon.Controls.Add(Me.chkUpdateProjectParameter, 2, 5)
        Me.tlpCommon.Name = "tlpCommon"
        '
        'lblHeaderRow
        '
        resources.ApplyResources(Me.lblHeaderRow, "lblHeaderRow")
        Me.lblHeaderRow.Name = "lblHeaderRow"
        '
        'chkIncludeHeader
        '
        resources.ApplyResources(Me.chkIncludeHeader, "chkIncludeHeader")
        Me.tlpCommon.SetColumnSpan(Me.chkIncludeHeader, 2)
        Me.chkIncludeHeader.Name = "chkIncludeHeader"
        Me.chkIncludeHeader.UseVisualStyleBackColor = True
        '
        'lblMultiValueSeparator
        '
        resources.ApplyResources(Me.lblMultiValueSeparator, "lblMultiValueSeparator")
        Me.lblMultiValueSeparator.Name = "lblMultiValueSeparator"
        '
        'txtMultiValueSeparator
        '
        Me.tlpCommon.SetColumnSpan(Me.txtMultiValueSeparator, 2)
        resources.ApplyResources(Me.txtMultiValueSeparator, "txtMultiValueSeparator")
        Me.txtMultiValueSeparator.Name = "txtMultiValueSeparator"
        '
        'lblPrecision
        '
        resources.ApplyResources(Me.lblPrecision, "lblPrecision")
        Me.lblPrecision.Name = "lblPrecision"
        '
        'rdbUseUnitPrecision
        '
        resources.ApplyResources(Me.rdbUseUnitPrecision, "rdbUseUnitPrecision")
        Me.tlpCommon.SetColumnSpan(Me.rdbUseUnitPrecision, 2)
        Me.rdbUseUnitPrecision.Name = "rdbUseUnitPrecision"
        Me.rdbUseUnitPrecision.UseVisualStyleBackColor = True
        '
        'rdbUseTolerancePrecision
        '
        resources.ApplyResources(Me.rdbUseTolerancePrecision, "rdbUseTolerancePrecision")
        Me.rdbUseTolerancePrecision.Checked = True
        Me.tlpCommon.SetColumnSpan(Me.rdbUseTolerancePrecision, 2)
        Me.rdbUseTolerancePrecision.Name = "rdbUseTolerancePrecision"
        Me.rdbUseTolerancePrecision.TabStop = True
        Me.rdbUseTolerancePrecision.UseVisualStyleBackColor = True
        '
        'lblExportFolder
        '
        resources.ApplyResources(Me.lblExportFolder, "lblExportFolder")
        Me.lblExportFolder.Name = "lblExportFolder"
        '
        'chkExportFolder
        '
        resources.ApplyResources(Me.chkExportFolder, "chkExportFolder")
        Me.tlpCommon.SetColumnSpan(Me.chkExportFolder, 2)
        Me.chkExportFolder.Name = "chkExportFolder"
        Me.chkExportFolder.UseVisualStyleBackColor = True
        '
        'lblUpdateProjectParameters
        '
        resources.ApplyResources(Me.lblUpdateProjectParameters, "lblUpdateProjectParameters")
        Me.lblUpdateProjectParameters.Name = "lblUpdateProjectParameters"
        '
        'chkUpdateProjectParameter
        '
        resources.ApplyResources(Me.chkUpdateProjectParameter, "chkUpdateProjectParameter")
        Me.tlpCommon.SetColumnSpan(Me.chkUpdateProjectParameter, 3)
        Me.chkUpdateProjectParameter.Name = "chkUpdateProjectParameter"
        Me.chkUpdateProjectParameter.UseVisualStyleBackColor = True
        '
        'txtChamferPattern
        '
        Me.tlpPattern.SetColumnSpan(Me.txtChamferPattern, 2)
        resources.ApplyResources(Me.txtChamferPattern, "txtChamferPattern")
        Me.txtChamferPattern.Name = "txtChamferPattern"
        '
        'grpProperties
        '
        Me.grpProperties.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.grpProperties, "grpProperties")
        Me.grpProperties.Name = "grpProperties"
        Me.grpProperties.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lvProperties, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAdd, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEdit, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDelete, 2, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lvProperties
        '
        Me.lvProperties.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chInternalName, Me.chSource, Me.chRowIndex})
        resources.ApplyResources(Me.lvProperties, "lvProperties")
        Me.lvProperties.FullRowSelect = True
        Me.lvProperties.HideSelection = False
        Me.lvProperties.MultiSelect = False
        Me.lvProperties.Name = "lvProperties"
        Me.TableLayoutPanel1.SetRowSpan(Me.lvProperties, 5)
        Me.lvProperties.UseCompatibleStateImageBehavior = False
        Me.lvProperties.View = System.Windows.Forms.View.Details
        '
        'chName
        '
        resources.ApplyResources(Me.chName, "chName")
        '
        'chInternalName
        '
        resources.ApplyResources(Me.chInternalName, "chInternalName")
        '
        'chSource
        '
        resources.ApplyResources(Me.chSource, "chSource")
        '
        'chRowIndex
        '
        resources.ApplyResources(Me.chRowIndex, "chRowIndex")
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'grpPattern
        '
        Me.grpPattern.Controls.Add(Me.tlpPattern)
        resources.ApplyResources(Me.grpPattern, "grpPattern")
        Me.grpPattern.Name = "grpPattern"
        Me.grpPattern.TabStop = False
        '
        'tlpPattern
        '
        resources.ApplyResources(Me.tlpPattern, "tlpPattern")
        Me.tlpPattern.Controls.Add(Me.lblChamferPattern2, 1, 0)
        Me.tlpPattern.Controls.Add(Me.rdbChamferExpert, 2, 0)
        Me.tlpPattern.Controls.Add(Me.rdbChamferAutomatic, 2, 1)
        Me.tlpPattern.Controls.Add(Me.txtChamferPattern, 2, 2)
        Me.tlpPattern.Controls.Add(Me.lblThreadPattern, 1, 3)
        Me.tlpPattern.Controls.Add(Me.rdbThreadExpert, 2, 3)
        Me.tlpPattern.Controls.Add(Me.rdbThreadAutomatic, 2, 4)
        Me.tlpPattern.Controls.Add(Me.btnDefineChamferPattern, 4, 0)
        Me.tlpPattern.Controls.Add(Me.btnDefineThreatPattern, 4, 3)
        Me.tlpPattern.Name = "tlpPattern"
        '
        'lblChamferPattern2
        '
        resources.ApplyResources(Me.lblChamferPattern2, "lblChamferPattern2")
        Me.lblChamferPattern2.Name = "lblChamferPattern2"
        '
        'rdbChamferExpert
        '
        resources.ApplyResources(Me.rdbChamferExpert, "rdbChamferExpert")
        Me.rdbChamferExpert.AutoCheck = False
        Me.tlpPattern.SetColumnSpan(Me.rdbChamferExpert, 2)
        Me.rdbChamferExpert.Name = "rdbChamferExpert"
        Me.rdbChamferExpert.UseVisualStyleBackColor = True
        '
        'rdbChamferAutomatic
        '
        resources.ApplyResources(Me.rdbChamferAutomatic, "rdbChamferAutomatic")
        Me.rdbChamferAutomatic.AutoCheck = False
        Me.rdbChamferAutomatic.Checked = True
        Me.tlpPattern.SetColumnSpan(Me.rdbChamferAutomatic, 2)
        Me.rdbChamferAutomatic.Name = "rdbChamferAutomatic"
        Me.rdbChamferAutomatic.TabStop = True
        Me.rdbChamferAutomatic.UseVisualStyleBackColor = True
        '
        'lblThreadPattern
        '
        resources.ApplyResources(Me.lblThreadPattern, "lblThreadPattern")
        Me.lblThreadPattern.Name = "lblThreadPattern"
        '
        'rdbThreadExpert
        '
        resources.ApplyResources(Me.rdbThreadExpert, "rdbThreadExpert")
        Me.rdbThreadExpert.AutoCheck = False
        Me.tlpPattern.SetColumnSpan(Me.rdbThreadExpert, 2)
        Me.rdbThreadExpert.Name = "rdbThreadExpert"
        Me.rdbThreadExpert.UseVisualStyleBackColor = True
        '
        'rdbThreadAutomatic
        '
        resources.ApplyResources(Me.rdbThreadAutomatic, "rdbThreadAutomatic")
        Me.rdbThreadAutomatic.AutoCheck = False
        Me.rdbThreadAutomatic.Checked = True
        Me.tlpPattern.SetColumnSpan(Me.rdbThreadAutomatic, 2)
        Me.rdbThreadAutomatic.Name = "rdbThreadAutomatic"
        Me.rdbThreadAutomatic.UseVisualStyleBackColor = True
        '
        'btnDefineChamferPattern
        '
        resources.ApplyResources(Me.btnDefineChamferPattern, "btnDefineChamferPattern")
        Me.btnDefineChamferPattern.Name = "btnDefineChamferPattern"
        Me.btnDefineChamferPattern.UseVisualStyleBackColor = True
        '
        'btnDefineThreatPattern
        '
        resources.ApplyResources(Me.btnDefineThreatPattern, "btnDefineThreatPattern")
        Me.btnDefineThreatPattern.Name = "btnDefineThreatPattern"
        Me.btnDefineThreatPattern.UseVisualStyleBackColor = True
        '
        'uctOptionsExport
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpProperties)
        Me.Controls.Add(Me.grpPattern)
        Me.Controls.Add(Me.grpCommon)
        Me.Name = "uctOptionsExport"
        Me.grpCommon.ResumeLayout(False)
        Me.tlpCommon.ResumeLayout(False)
        Me.tlpCommon.PerformLayout()
        Me.grpProperties.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpPattern.ResumeLayout(False)
        Me.tlpPattern.ResumeLayout(False)
        Me.tlpPattern.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpCommon As System.Windows.Forms.GroupBox
    Friend WithEvents chkIncludeHeader As System.Windows.Forms.CheckBox
    Friend WithEvents tlpCommon As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblHeaderRow As Label
    Friend WithEvents grpProperties As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lvProperties As ListView
    Friend WithEvents chName As ColumnHeader
    Friend WithEvents chInternalName As ColumnHeader
    Friend WithEvents chSource As ColumnHeader
    Friend WithEvents chRowIndex As ColumnHeader
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents txtChamferPattern As TextBox
    Friend WithEvents lblMultiValueSeparator As Label
    Friend WithEvents txtMultiValueSeparator As TextBox
    Friend WithEvents lblPrecision As Label
    Friend WithEvents rdbUseUnitPrecision As RadioButton
    Friend WithEvents rdbUseTolerancePrecision As RadioButton
    Friend WithEvents tlpPattern As TableLayoutPanel
    Friend WithEvents lblChamferPattern2 As Label
    Friend WithEvents rdbChamferExpert As RadioButton
    Friend WithEvents rdbChamferAutomatic As RadioButton
    Friend WithEvents lblThreadPattern As Label
    Friend WithEvents rdbThreadExpert As RadioButton
    Friend WithEvents rdbThreadAutomatic As RadioButton
    Friend WithEvents btnDefineChamferPattern As Button
    Friend WithEvents btnDefineThreatPattern As Button
    Friend WithEvents grpPattern As GroupBox
    Friend WithEvents lblExportFolder As Label
    Friend WithEvents chkExportFolder As CheckBox
    Friend WithEvents lblUpdateProjectParameters As Label
    Friend WithEvents chkUpdateProjectParameter As CheckBox
End Class
