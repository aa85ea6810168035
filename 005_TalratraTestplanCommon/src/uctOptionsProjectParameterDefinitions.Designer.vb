Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctOptionsProjectParameterDefinitions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsProjectParameterDefinitions))
        Me.grpProjectParameter = New System.Windows.Forms.GroupBox()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lvParameters = New System.Windows.Forms.ListView()
        Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chDefaultValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chSourceType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.grpProjectParameter.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpProjectParameter
        '
        Me.grpProjectParameter.Controls.Add(Me.tlpMain)
        resources.ApplyResources(Me.grpProjectParameter, "grpProjectParameter")
        Me.grpProjectParameter.Name = "grpProjectParameter"
        Me.grpProjectParameter.TabStop = False
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.lvParameters, 1, 1)
        Me.tlpMain.Controls.Add(Me.btnNew, 3, 1)
        Me.tlpMain.Controls.Add(Me.btnEdit, 3, 2)
        Me.tlpMain.Controls.Add(Me.btnDelete, 3, 3)
        Me.tlpMain.Controls.Add(Me.btnUp, 3, 5)
        Me.tlpMain.Controls.Add(Me.btnDown, 3, 6)
        Me.tlpMain.Name = "tlpMain"
        '
        'lvParameters
        '
        Me.lvParameters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chType, Me.chDefaultValue, Me.chSourceType})
        resources.ApplyResources(Me.lvParameters, "lvParameters")
        Me.lvParameters.FullRowSelect = True
        Me.lvParameters.HideSelection = False
        Me.lvParameters.MultiSelect = False
        Me.lvParameters.Name = "lvParameters"
        Me.tlpMain.SetRowSpan(Me.lvParameters, 8)
        Me.lvParameters.UseCompatibleStateImageBehavior = False
        Me.lvParameters.View = System.Windows.Forms.View.Details
        '
        'chName
        '
        resources.ApplyResources(Me.chName, "chName")
        '
        'chType
        '
        resources.ApplyResources(Me.chType, "chType")
        '
        'chDefaultValue
        '
        resources.ApplyResources(Me.chDefaultValue, "chDefaultValue")
        '
        'chSourceType
        '
        resources.ApplyResources(Me.chSourceType, "chSourceType")
        '
        'btnNew
        '
        resources.ApplyResources(Me.btnNew, "btnNew")
        Me.btnNew.Image = My.Resources.Resources.plus_16
        Me.btnNew.Name = "btnNew"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Image = My.Resources.Resources.pencil_16
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Image = My.Resources.Resources.minus_16
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        resources.ApplyResources(Me.btnUp, "btnUp")
        Me.btnUp.Image = My.Resources.Resources.up_16
        Me.btnUp.Name = "btnUp"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        resources.ApplyResources(Me.btnDown, "btnDown")
        Me.btnDown.Image = My.Resources.Resources.down_16
        Me.btnDown.Name = "btnDown"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'uctOptionsProjectParameterDefinitions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpProjectParameter)
        Me.Name = "uctOptionsProjectParameterDefinitions"
        Me.grpProjectParameter.ResumeLayout(False)
        Me.tlpMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpProjectParameter As GroupBox
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents lvParameters As ListView
    Friend WithEvents chName As ColumnHeader
    Friend WithEvents chType As ColumnHeader
    Friend WithEvents chDefaultValue As ColumnHeader
    Friend WithEvents chSourceType As ColumnHeader
    Friend WithEvents btnNew As Button
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnUp As Button
    Friend WithEvents btnDown As Button
End Class
End Namespace
