Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctOptionsCalculations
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsCalculations))
        Me.grpCalculations = New System.Windows.Forms.GroupBox()
        Me.tlpMappings = New System.Windows.Forms.TableLayoutPanel()
        Me.btnNewCalculation = New System.Windows.Forms.Button()
        Me.lblTestStepTypes = New System.Windows.Forms.Label()
        Me.cmbExportTypes = New System.Windows.Forms.ComboBox()
        Me.lvCalculations = New System.Windows.Forms.ListView()
        Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnDeleteCalculation = New System.Windows.Forms.Button()
        Me.btnEditCalculation = New System.Windows.Forms.Button()
        Me.grpCalculations.SuspendLayout()
        Me.tlpMappings.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpCalculations
        '
        Me.grpCalculations.Controls.Add(Me.tlpMappings)
        resources.ApplyResources(Me.grpCalculations, "grpCalculations")
        Me.grpCalculations.Name = "grpCalculations"
        Me.grpCalculations.TabStop = False
        '
        'tlpMappings
        '
        resources.ApplyResources(Me.tlpMappings, "tlpMappings")
        Me.tlpMappings.Controls.Add(Me.btnNewCalculation, 4, 3)
        Me.tlpMappings.Controls.Add(Me.lblTestStepTypes, 1, 1)
        Me.tlpMappings.Controls.Add(Me.cmbExportTypes, 2, 1)
        Me.tlpMappings.Controls.Add(Me.lvCalculations, 1, 3)
        Me.tlpMappings.Controls.Add(Me.btnDeleteCalculation, 4, 5)
        Me.tlpMappings.Controls.Add(Me.btnEditCalculation, 4, 4)
        Me.tlpMappings.Name = "tlpMappings"
        '
        'btnNewCalculation
        '
        resources.ApplyResources(Me.btnNewCalculation, "btnNewCalculation")
        Me.btnNewCalculation.Image = Global.My.Resources.Resources.plus_16
        Me.btnNewCalculation.Name = "btnNewCalculation"
        Me.btnNewCalculation.UseVisualStyleBackColor = True
        '
        'lblTestStepTypes
        '
        resources.ApplyResources(Me.lblTestStepTypes, "lblTestStepTypes")
        Me.lblTestStepTypes.Name = "lblTestStepTypes"
        '
        'cmbExportTypes
        '
        resources.ApplyResources(Me.cmbExportTypes, "cmbExportTypes")
        Me.cmbExportTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExportTypes.FormattingEnabled = True
        Me.cmbExportTypes.Name = "cmbExportTypes"
        '
        'lvCalculations
        '
        Me.lvCalculations.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName})
        Me.tlpMappings.SetColumnSpan(Me.lvCalculations, 3)
        resources.ApplyResources(Me.lvCalculations, "lvCalculations")
        Me.lvCalculations.FullRowSelect = True
        Me.lvCalculations.HideSelection = False
        Me.lvCalculations.MultiSelect = False
        Me.lvCalculations.Name = "lvCalculations"
        Me.tlpMappings.SetRowSpan(Me.lvCalculations, 3)
        Me.lvCalculations.UseCompatibleStateImageBehavior = False
        Me.lvCalculations.View = System.Windows.Forms.View.Details
        '
        'chName
        '
        resources.ApplyResources(Me.chName, "chName")
        '
        'btnDeleteCalculation
        '
        resources.ApplyResources(Me.btnDeleteCalculation, "btnDeleteCalculation")
        Me.btnDeleteCalculation.Image = Global.My.Resources.Resources.minus_16
        Me.btnDeleteCalculation.Name = "btnDeleteCalculation"
        Me.btnDeleteCalculation.UseVisualStyleBackColor = True
        '
        'btnEditCalculation
        '
        resources.ApplyResources(Me.btnEditCalculation, "btnEditCalculation")
        Me.btnEditCalculation.Image = Global.My.Resources.Resources.pencil_16
        Me.btnEditCalculation.Name = "btnEditCalculation"
        Me.btnEditCalculation.UseVisualStyleBackColor = True
        '
        'uctOptionsCalculations
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpCalculations)
        Me.Name = "uctOptionsCalculations"
        Me.grpCalculations.ResumeLayout(False)
        Me.tlpMappings.ResumeLayout(False)
        Me.tlpMappings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpCalculations As GroupBox
    Friend WithEvents tlpMappings As TableLayoutPanel
    Friend WithEvents btnDeleteCalculation As Button
    Friend WithEvents btnEditCalculation As Button
    Friend WithEvents lblTestStepTypes As Label
    Friend WithEvents cmbExportTypes As ComboBox
    Friend WithEvents lvCalculations As ListView
    Friend WithEvents chName As ColumnHeader
    Friend WithEvents btnNewCalculation As Button
End Class
End Namespace
