Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctOptionsJALNENORMapping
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsJALNENORMapping))
        Me.grpMapping = New System.Windows.Forms.GroupBox()
        Me.tlpMappings = New System.Windows.Forms.TableLayoutPanel()
        Me.btnDeleteMapping = New System.Windows.Forms.Button()
        Me.btnEditMapping = New System.Windows.Forms.Button()
        Me.lblTestStepTypes = New System.Windows.Forms.Label()
        Me.cmbTestStepTypes = New System.Windows.Forms.ComboBox()
        Me.lvMapping = New System.Windows.Forms.ListView()
        Me.chValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chKey = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpProjectParameter = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnDeleteParameterMapping = New System.Windows.Forms.Button()
        Me.btnEditParameterMapping = New System.Windows.Forms.Button()
        Me.lvParameterMapping = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpMapping.SuspendLayout()
        Me.tlpMappings.SuspendLayout()
        Me.grpProjectParameter.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.tlpMappings.Controls.Add(Me.btnDeleteMapping, 4, 4)
        Me.tlpMappings.Controls.Add(Me.btnEditMapping, 4, 3)
        Me.tlpMappings.Controls.Add(Me.lblTestStepTypes, 1, 1)
        Me.tlpMappings.Controls.Add(Me.cmbTestStepTypes, 2, 1)
        Me.tlpMappings.Controls.Add(Me.lvMapping, 1, 3)
        Me.tlpMappings.Name = "tlpMappings"
        '
        'btnDeleteMapping
        '
        resources.ApplyResources(Me.btnDeleteMapping, "btnDeleteMapping")
        Me.btnDeleteMapping.Image = My.Resources.Resources.minus_16
        Me.btnDeleteMapping.Name = "btnDeleteMapping"
        Me.btnDeleteMapping.UseVisualStyleBackColor = True
        '
        'btnEditMapping
        '
        resources.ApplyResources(Me.btnEditMapping, "btnEditMapping")
        Me.btnEditMapping.Image = My.Resources.Resources.pencil_16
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
        Me.lvMapping.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chValue, Me.chKey})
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
        'chKey
        '
        resources.ApplyResources(Me.chKey, "chKey")
        '
        'grpProjectParameter
        '
        Me.grpProjectParameter.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.grpProjectParameter, "grpProjectParameter")
        Me.grpProjectParameter.Name = "grpProjectParameter"
        Me.grpProjectParameter.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnDeleteParameterMapping, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEditParameterMapping, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lvParameterMapping, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnDeleteParameterMapping
        '
        resources.ApplyResources(Me.btnDeleteParameterMapping, "btnDeleteParameterMapping")
        Me.btnDeleteParameterMapping.Image = My.Resources.Resources.minus_16
        Me.btnDeleteParameterMapping.Name = "btnDeleteParameterMapping"
        Me.btnDeleteParameterMapping.UseVisualStyleBackColor = True
        '
        'btnEditParameterMapping
        '
        resources.ApplyResources(Me.btnEditParameterMapping, "btnEditParameterMapping")
        Me.btnEditParameterMapping.Image = My.Resources.Resources.pencil_16
        Me.btnEditParameterMapping.Name = "btnEditParameterMapping"
        Me.btnEditParameterMapping.UseVisualStyleBackColor = True
        '
        'lvParameterMapping
        '
        Me.lvParameterMapping.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.TableLayoutPanel1.SetColumnSpan(Me.lvParameterMapping, 3)
        resources.ApplyResources(Me.lvParameterMapping, "lvParameterMapping")
        Me.lvParameterMapping.FullRowSelect = True
        Me.lvParameterMapping.HideSelection = False
        Me.lvParameterMapping.MultiSelect = False
        Me.lvParameterMapping.Name = "lvParameterMapping"
        Me.TableLayoutPanel1.SetRowSpan(Me.lvParameterMapping, 3)
        Me.lvParameterMapping.UseCompatibleStateImageBehavior = False
        Me.lvParameterMapping.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'uctOptionsJALNENORMapping
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpMapping)
        Me.Controls.Add(Me.grpProjectParameter)
        Me.Name = "uctOptionsJALNENORMapping"
        Me.grpMapping.ResumeLayout(False)
        Me.tlpMappings.ResumeLayout(False)
        Me.tlpMappings.PerformLayout()
        Me.grpProjectParameter.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpMapping As GroupBox
    Friend WithEvents tlpMappings As TableLayoutPanel
    Friend WithEvents btnDeleteMapping As Button
    Friend WithEvents btnEditMapping As Button
    Friend WithEvents lblTestStepTypes As Label
    Friend WithEvents cmbTestStepTypes As ComboBox
    Friend WithEvents lvMapping As ListView
    Friend WithEvents chValue As ColumnHeader
    Friend WithEvents chKey As ColumnHeader
    Friend WithEvents grpProjectParameter As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnDeleteParameterMapping As Button
    Friend WithEvents btnEditParameterMapping As Button
    Friend WithEvents lvParameterMapping As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
End Class
End Namespace
