Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectToleranceSet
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectToleranceSet))
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.lblFind = New System.Windows.Forms.Label()
    Me.txtFilter = New System.Windows.Forms.TextBox()
    Me.btnClear = New System.Windows.Forms.Button()
    Me.btnFind = New System.Windows.Forms.Button()
    Me.lvSets = New System.Windows.Forms.ListView()
    Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.chDimensionClass = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.chDefinitionType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnSelect = New System.Windows.Forms.Button()
    Me.TableLayoutPanel1.SuspendLayout
    Me.SuspendLayout
    '
    'TableLayoutPanel1
    '
    resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
    Me.TableLayoutPanel1.Controls.Add(Me.lblFind, 1, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.txtFilter, 2, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.btnClear, 3, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.btnFind, 4, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.lvSets, 1, 3)
    Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 4, 5)
    Me.TableLayoutPanel1.Controls.Add(Me.btnSelect, 3, 5)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    '
    'lblFind
    '
    resources.ApplyResources(Me.lblFind, "lblFind")
    Me.lblFind.Name = "lblFind"
    '
    'txtFilter
    '
    resources.ApplyResources(Me.txtFilter, "txtFilter")
    Me.txtFilter.Name = "txtFilter"
    '
    'btnClear
    '
    resources.ApplyResources(Me.btnClear, "btnClear")
    Me.btnClear.Name = "btnClear"
    Me.btnClear.UseVisualStyleBackColor = true
    '
    'btnFind
    '
    resources.ApplyResources(Me.btnFind, "btnFind")
    Me.btnFind.Name = "btnFind"
    Me.btnFind.UseVisualStyleBackColor = true
    '
    'lvSets
    '
    resources.ApplyResources(Me.lvSets, "lvSets")
    Me.lvSets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chDimensionClass, Me.chDefinitionType})
    Me.TableLayoutPanel1.SetColumnSpan(Me.lvSets, 4)
    Me.lvSets.FullRowSelect = true
    Me.lvSets.HideSelection = false
    Me.lvSets.Name = "lvSets"
    Me.lvSets.UseCompatibleStateImageBehavior = false
    Me.lvSets.View = System.Windows.Forms.View.Details
    '
    'chName
    '
    resources.ApplyResources(Me.chName, "chName")
    '
    'chDimensionClass
    '
    resources.ApplyResources(Me.chDimensionClass, "chDimensionClass")
    '
    'chDefinitionType
    '
    resources.ApplyResources(Me.chDefinitionType, "chDefinitionType")
    '
    'btnCancel
    '
    resources.ApplyResources(Me.btnCancel, "btnCancel")
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.UseVisualStyleBackColor = true
    '
    'btnSelect
    '
    resources.ApplyResources(Me.btnSelect, "btnSelect")
    Me.btnSelect.Name = "btnSelect"
    Me.btnSelect.UseVisualStyleBackColor = true
    '
    'frmSelectToleranceSet
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.MaximizeBox = false
    Me.MinimizeBox = false
    Me.Name = "frmSelectToleranceSet"
    Me.ShowInTaskbar = false
    Me.TableLayoutPanel1.ResumeLayout(false)
    Me.TableLayoutPanel1.PerformLayout
    Me.ResumeLayout(false)

End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblFind As Label
    Friend WithEvents txtFilter As TextBox
    Friend WithEvents btnClear As Button
    Friend WithEvents btnFind As Button
    Friend WithEvents lvSets As ListView
    Friend WithEvents chName As ColumnHeader
    Friend WithEvents chDimensionClass As ColumnHeader
    Friend WithEvents chDefinitionType As ColumnHeader
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnSelect As Button
End Class
End Namespace
