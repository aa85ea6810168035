Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctPrecisionSet
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctPrecisionSet))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvRows = New System.Windows.Forms.ListView()
        Me.chPrecision = New System.Windows.Forms.ColumnHeader()
        Me.chDeviation = New System.Windows.Forms.ColumnHeader()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lvRows, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNew, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEdit, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDelete, 1, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lvRows
        '
        resources.ApplyResources(Me.lvRows, "lvRows")
        Me.lvRows.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chPrecision, Me.chDeviation})
        Me.lvRows.FullRowSelect = True
        Me.lvRows.HideSelection = False
        Me.lvRows.Name = "lvRows"
        Me.TableLayoutPanel1.SetRowSpan(Me.lvRows, 5)
        Me.lvRows.UseCompatibleStateImageBehavior = False
        Me.lvRows.View = System.Windows.Forms.View.Details
        '
        'chPrecision
        '
        resources.ApplyResources(Me.chPrecision, "chPrecision")
        '
        'chDeviation
        '
        resources.ApplyResources(Me.chDeviation, "chDeviation")
        '
        'btnNew
        '
        resources.ApplyResources(Me.btnNew, "btnNew")
        Me.btnNew.Name = "btnNew"
        Me.btnNew.UseVisualStyleBackColor = True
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
        'uctPrecisionSet
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "uctPrecisionSet"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lvRows As ListView
    Friend WithEvents chPrecision As ColumnHeader
    Friend WithEvents chDeviation As ColumnHeader
    Friend WithEvents btnNew As Button
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnDelete As Button
End Class
End Namespace
