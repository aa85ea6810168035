Imports Talratra.Testplan.Common.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectPropertySource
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectPropertySource))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lvPropertySources = New System.Windows.Forms.ListView()
        Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chSource = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.txtNameFilter = New System.Windows.Forms.TextBox()
        Me.cmbSourceFilter = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.lvPropertySources, 1, 4)
        Me.tlpMain.Controls.Add(Me.lblName, 1, 1)
        Me.tlpMain.Controls.Add(Me.lblSource, 1, 2)
        Me.tlpMain.Controls.Add(Me.txtNameFilter, 2, 1)
        Me.tlpMain.Controls.Add(Me.cmbSourceFilter, 2, 2)
        Me.tlpMain.Controls.Add(Me.btnCancel, 4, 6)
        Me.tlpMain.Controls.Add(Me.btnSelect, 3, 6)
        Me.tlpMain.Name = "tlpMain"
        '
        'lvPropertySources
        '
        Me.lvPropertySources.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chSource})
        Me.tlpMain.SetColumnSpan(Me.lvPropertySources, 4)
        resources.ApplyResources(Me.lvPropertySources, "lvPropertySources")
        Me.lvPropertySources.FullRowSelect = True
        Me.lvPropertySources.HideSelection = False
        Me.lvPropertySources.MultiSelect = False
        Me.lvPropertySources.Name = "lvPropertySources"
        Me.lvPropertySources.UseCompatibleStateImageBehavior = False
        Me.lvPropertySources.View = System.Windows.Forms.View.Details
        '
        'chName
        '
        resources.ApplyResources(Me.chName, "chName")
        '
        'chSource
        '
        resources.ApplyResources(Me.chSource, "chSource")
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'lblSource
        '
        resources.ApplyResources(Me.lblSource, "lblSource")
        Me.lblSource.Name = "lblSource"
        '
        'txtNameFilter
        '
        resources.ApplyResources(Me.txtNameFilter, "txtNameFilter")
        Me.txtNameFilter.Name = "txtNameFilter"
        '
        'cmbSourceFilter
        '
        resources.ApplyResources(Me.cmbSourceFilter, "cmbSourceFilter")
        Me.cmbSourceFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSourceFilter.FormattingEnabled = True
        Me.cmbSourceFilter.Name = "cmbSourceFilter"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSelect
        '
        resources.ApplyResources(Me.btnSelect, "btnSelect")
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'frmSelectPropertySource
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectPropertySource"
        Me.ShowInTaskbar = False
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents lblName As Label
    Friend WithEvents lblSource As Label
    Friend WithEvents txtNameFilter As TextBox
    Friend WithEvents cmbSourceFilter As ComboBox
    Friend WithEvents lvPropertySources As ListView
    Friend WithEvents chName As ColumnHeader
    Friend WithEvents chSource As ColumnHeader
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnSelect As Button
End Class
