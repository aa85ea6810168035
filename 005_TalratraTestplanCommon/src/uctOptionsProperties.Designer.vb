Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class uctOptionsProperties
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsProperties))
        Me.grpProperties = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvProperties = New System.Windows.Forms.ListView()
        Me.chRank = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chTestStepType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnNewProperty = New System.Windows.Forms.Button()
        Me.btnEditProperty = New System.Windows.Forms.Button()
        Me.btnDeleteProperty = New System.Windows.Forms.Button()
        Me.btnUpProperty = New System.Windows.Forms.Button()
        Me.btnDownProperty = New System.Windows.Forms.Button()
        Me.grpProperties.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpProperties
        '
        resources.ApplyResources(Me.grpProperties, "grpProperties")
        Me.grpProperties.Controls.Add(Me.TableLayoutPanel2)
        Me.grpProperties.Name = "grpProperties"
        Me.grpProperties.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.lvProperties, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnNewProperty, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnEditProperty, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnDeleteProperty, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnUpProperty, 3, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.btnDownProperty, 3, 5)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'lvProperties
        '
        resources.ApplyResources(Me.lvProperties, "lvProperties")
        Me.lvProperties.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chRank, Me.chName, Me.chType, Me.chTestStepType})
        Me.lvProperties.FullRowSelect = True
        Me.lvProperties.HideSelection = False
        Me.lvProperties.MultiSelect = False
        Me.lvProperties.Name = "lvProperties"
        Me.TableLayoutPanel2.SetRowSpan(Me.lvProperties, 7)
        Me.lvProperties.UseCompatibleStateImageBehavior = False
        Me.lvProperties.View = System.Windows.Forms.View.Details
        '
        'chRank
        '
        resources.ApplyResources(Me.chRank, "chRank")
        '
        'chName
        '
        resources.ApplyResources(Me.chName, "chName")
        '
        'chType
        '
        resources.ApplyResources(Me.chType, "chType")
        '
        'chTestStepType
        '
        resources.ApplyResources(Me.chTestStepType, "chTestStepType")
        '
        'btnNewProperty
        '
        resources.ApplyResources(Me.btnNewProperty, "btnNewProperty")
        Me.btnNewProperty.Image = Global.My.Resources.Resources.plus_16
        Me.btnNewProperty.Name = "btnNewProperty"
        Me.btnNewProperty.UseVisualStyleBackColor = True
        '
        'btnEditProperty
        '
        resources.ApplyResources(Me.btnEditProperty, "btnEditProperty")
        Me.btnEditProperty.Image = Global.My.Resources.Resources.pencil_16
        Me.btnEditProperty.Name = "btnEditProperty"
        Me.btnEditProperty.UseVisualStyleBackColor = True
        '
        'btnDeleteProperty
        '
        resources.ApplyResources(Me.btnDeleteProperty, "btnDeleteProperty")
        Me.btnDeleteProperty.Image = Global.My.Resources.Resources.minus_16
        Me.btnDeleteProperty.Name = "btnDeleteProperty"
        Me.btnDeleteProperty.UseVisualStyleBackColor = True
        '
        'btnUpProperty
        '
        resources.ApplyResources(Me.btnUpProperty, "btnUpProperty")
        Me.btnUpProperty.Image = Global.My.Resources.Resources.up_16
        Me.btnUpProperty.Name = "btnUpProperty"
        Me.btnUpProperty.UseVisualStyleBackColor = True
        '
        'btnDownProperty
        '
        resources.ApplyResources(Me.btnDownProperty, "btnDownProperty")
        Me.btnDownProperty.Image = Global.My.Resources.Resources.down_16
        Me.btnDownProperty.Name = "btnDownProperty"
        Me.btnDownProperty.UseVisualStyleBackColor = True
        '
        'uctOptionsProperties
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpProperties)
        Me.Name = "uctOptionsProperties"
        Me.grpProperties.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpProperties As Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As Windows.Forms.TableLayoutPanel
    Friend WithEvents lvProperties As Windows.Forms.ListView
    Friend WithEvents chRank As Windows.Forms.ColumnHeader
    Friend WithEvents chName As Windows.Forms.ColumnHeader
    Friend WithEvents chType As Windows.Forms.ColumnHeader
    Friend WithEvents btnNewProperty As Windows.Forms.Button
    Friend WithEvents btnEditProperty As Windows.Forms.Button
    Friend WithEvents btnDeleteProperty As Windows.Forms.Button
    Friend WithEvents btnUpProperty As Windows.Forms.Button
    Friend WithEvents btnDownProperty As Windows.Forms.Button
    Friend WithEvents chTestStepType As Windows.Forms.ColumnHeader
End Class
End Namespace
