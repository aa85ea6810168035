Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableValue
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTableValue))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTestStepType = New System.Windows.Forms.Label()
        Me.lblProperty = New System.Windows.Forms.Label()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.cmbTestStepType = New System.Windows.Forms.ComboBox()
        Me.cmbProperty = New System.Windows.Forms.ComboBox()
        Me.btnAddProperty = New System.Windows.Forms.Button()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.btnAddValue = New System.Windows.Forms.Button()
        Me.lvValues = New System.Windows.Forms.ListView()
        Me.chValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnDeleteValue = New System.Windows.Forms.Button()
        Me.btnUpValue = New System.Windows.Forms.Button()
        Me.btnDownValue = New System.Windows.Forms.Button()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.lblTestStepType, 1, 1)
        Me.tlpMain.Controls.Add(Me.lblProperty, 1, 3)
        Me.tlpMain.Controls.Add(Me.lblValue, 1, 5)
        Me.tlpMain.Controls.Add(Me.cmbTestStepType, 1, 2)
        Me.tlpMain.Controls.Add(Me.cmbProperty, 1, 4)
        Me.tlpMain.Controls.Add(Me.btnAddProperty, 3, 4)
        Me.tlpMain.Controls.Add(Me.txtValue, 1, 6)
        Me.tlpMain.Controls.Add(Me.btnAddValue, 3, 6)
        Me.tlpMain.Controls.Add(Me.lvValues, 1, 8)
        Me.tlpMain.Controls.Add(Me.btnCancel, 2, 14)
        Me.tlpMain.Controls.Add(Me.btnOK, 1, 14)
        Me.tlpMain.Controls.Add(Me.btnDeleteValue, 3, 8)
        Me.tlpMain.Controls.Add(Me.btnUpValue, 3, 10)
        Me.tlpMain.Controls.Add(Me.btnDownValue, 3, 11)
        Me.tlpMain.Name = "tlpMain"
        '
        'lblTestStepType
        '
        resources.ApplyResources(Me.lblTestStepType, "lblTestStepType")
        Me.lblTestStepType.Name = "lblTestStepType"
        '
        'lblProperty
        '
        resources.ApplyResources(Me.lblProperty, "lblProperty")
        Me.lblProperty.Name = "lblProperty"
        '
        'lblValue
        '
        resources.ApplyResources(Me.lblValue, "lblValue")
        Me.lblValue.Name = "lblValue"
        '
        'cmbTestStepType
        '
        Me.tlpMain.SetColumnSpan(Me.cmbTestStepType, 2)
        resources.ApplyResources(Me.cmbTestStepType, "cmbTestStepType")
        Me.cmbTestStepType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTestStepType.FormattingEnabled = True
        Me.cmbTestStepType.Name = "cmbTestStepType"
        '
        'cmbProperty
        '
        Me.tlpMain.SetColumnSpan(Me.cmbProperty, 2)
        resources.ApplyResources(Me.cmbProperty, "cmbProperty")
        Me.cmbProperty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProperty.FormattingEnabled = True
        Me.cmbProperty.Name = "cmbProperty"
        '
        'btnAddProperty
        '
        resources.ApplyResources(Me.btnAddProperty, "btnAddProperty")
        Me.btnAddProperty.Image = My.Resources.Resources.plus_16
        Me.btnAddProperty.Name = "btnAddProperty"
        Me.btnAddProperty.UseVisualStyleBackColor = True
        '
        'txtValue
        '
        Me.tlpMain.SetColumnSpan(Me.txtValue, 2)
        resources.ApplyResources(Me.txtValue, "txtValue")
        Me.txtValue.Name = "txtValue"
        Me.txtValue.ReadOnly = True
        '
        'btnAddValue
        '
        resources.ApplyResources(Me.btnAddValue, "btnAddValue")
        Me.btnAddValue.Image = My.Resources.Resources.plus_16
        Me.btnAddValue.Name = "btnAddValue"
        Me.btnAddValue.UseVisualStyleBackColor = True
        '
        'lvValues
        '
        Me.lvValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chValue})
        Me.tlpMain.SetColumnSpan(Me.lvValues, 2)
        resources.ApplyResources(Me.lvValues, "lvValues")
        Me.lvValues.FullRowSelect = True
        Me.lvValues.HideSelection = False
        Me.lvValues.MultiSelect = False
        Me.lvValues.Name = "lvValues"
        Me.tlpMain.SetRowSpan(Me.lvValues, 5)
        Me.lvValues.UseCompatibleStateImageBehavior = False
        Me.lvValues.View = System.Windows.Forms.View.Details
        '
        'chValue
        '
        resources.ApplyResources(Me.chValue, "chValue")
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.tlpMain.SetColumnSpan(Me.btnCancel, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnDeleteValue
        '
        resources.ApplyResources(Me.btnDeleteValue, "btnDeleteValue")
        Me.btnDeleteValue.Image = My.Resources.Resources.minus_16
        Me.btnDeleteValue.Name = "btnDeleteValue"
        Me.btnDeleteValue.UseVisualStyleBackColor = True
        '
        'btnUpValue
        '
        resources.ApplyResources(Me.btnUpValue, "btnUpValue")
        Me.btnUpValue.Image = My.Resources.Resources.up_16
        Me.btnUpValue.Name = "btnUpValue"
        Me.btnUpValue.UseVisualStyleBackColor = True
        '
        'btnDownValue
        '
        resources.ApplyResources(Me.btnDownValue, "btnDownValue")
        Me.btnDownValue.Image = My.Resources.Resources.down_16
        Me.btnDownValue.Name = "btnDownValue"
        Me.btnDownValue.UseVisualStyleBackColor = True
        '
        'frmTableValue
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "frmTableValue"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents lblTestStepType As Label
    Friend WithEvents lblProperty As Label
    Friend WithEvents lblValue As Label
    Friend WithEvents cmbTestStepType As ComboBox
    Friend WithEvents cmbProperty As ComboBox
    Friend WithEvents btnAddProperty As Button
    Friend WithEvents txtValue As TextBox
    Friend WithEvents btnAddValue As Button
    Friend WithEvents lvValues As ListView
    Friend WithEvents btnDeleteValue As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents btnUpValue As Button
    Friend WithEvents btnDownValue As Button
    Friend WithEvents chValue As ColumnHeader
End Class
End Namespace
