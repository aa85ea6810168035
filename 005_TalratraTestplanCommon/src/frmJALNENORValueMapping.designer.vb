Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmJALNENORValueMapping
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJALNENORValueMapping))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lvMappings = New System.Windows.Forms.ListView()
        Me.chSource = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chTarget = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.btnAdd, 3, 1)
        Me.tlpMain.Controls.Add(Me.lvMappings, 1, 1)
        Me.tlpMain.Controls.Add(Me.btnEdit, 3, 2)
        Me.tlpMain.Controls.Add(Me.btnDelete, 3, 3)
        Me.tlpMain.Controls.Add(Me.btnOK, 2, 5)
        Me.tlpMain.Name = "tlpMain"
        '
        'btnAdd
        '
        Me.btnAdd.Image = My.Resources.plus_16
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lvMappings
        '
        Me.lvMappings.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chSource, Me.chTarget})
        Me.tlpMain.SetColumnSpan(Me.lvMappings, 2)
        resources.ApplyResources(Me.lvMappings, "lvMappings")
        Me.lvMappings.FullRowSelect = True
        Me.lvMappings.Name = "lvMappings"
        Me.tlpMain.SetRowSpan(Me.lvMappings, 3)
        Me.lvMappings.UseCompatibleStateImageBehavior = False
        Me.lvMappings.View = System.Windows.Forms.View.Details
        '
        'chSource
        '
        resources.ApplyResources(Me.chSource, "chSource")
        '
        'chTarget
        '
        resources.ApplyResources(Me.chTarget, "chTarget")
        '
        'btnEdit
        '
        Me.btnEdit.Image = My.Resources.pencil_16
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.minus_16
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.tlpMain.SetColumnSpan(Me.btnOK, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmJALNENORValueMapping
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "frmJALNENORValueMapping"
        Me.tlpMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents btnOK As Button
    Friend WithEvents lvMappings As ListView
    Friend WithEvents chSource As ColumnHeader
    Friend WithEvents chTarget As ColumnHeader
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAdd As Button
End Class
End Namespace
