<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctWizardDimensionSet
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctWizardDimensionSet))
    Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.cmbDimensionSet = New System.Windows.Forms.ComboBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.cmbDimensionSetGroup = New System.Windows.Forms.ComboBox()
    Me.lblLanguage = New System.Windows.Forms.Label()
    Me.cmbLanguage = New System.Windows.Forms.ComboBox()
    Me.tlpMain.SuspendLayout()
    Me.SuspendLayout()
    '
    'tlpMain
    '
    resources.ApplyResources(Me.tlpMain, "tlpMain")
    Me.tlpMain.Controls.Add(Me.Label1, 1, 4)
    Me.tlpMain.Controls.Add(Me.cmbDimensionSet, 1, 5)
    Me.tlpMain.Controls.Add(Me.Label2, 1, 1)
    Me.tlpMain.Controls.Add(Me.cmbDimensionSetGroup, 1, 2)
    Me.tlpMain.Controls.Add(Me.lblLanguage, 1, 7)
    Me.tlpMain.Controls.Add(Me.cmbLanguage, 1, 8)
    Me.tlpMain.Name = "tlpMain"
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.Name = "Label1"
    '
    'cmbDimensionSet
    '
    resources.ApplyResources(Me.cmbDimensionSet, "cmbDimensionSet")
    Me.cmbDimensionSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbDimensionSet.FormattingEnabled = True
    Me.cmbDimensionSet.Name = "cmbDimensionSet"
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.Name = "Label2"
    '
    'cmbDimensionSetGroup
    '
    resources.ApplyResources(Me.cmbDimensionSetGroup, "cmbDimensionSetGroup")
    Me.cmbDimensionSetGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbDimensionSetGroup.FormattingEnabled = True
    Me.cmbDimensionSetGroup.Name = "cmbDimensionSetGroup"
    '
    'lblLanguage
    '
    resources.ApplyResources(Me.lblLanguage, "lblLanguage")
    Me.lblLanguage.Name = "lblLanguage"
    '
    'cmbLanguage
    '
    resources.ApplyResources(Me.cmbLanguage, "cmbLanguage")
    Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbLanguage.FormattingEnabled = True
    Me.cmbLanguage.Name = "cmbLanguage"
    '
    'uctWizardDimensionSet
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.tlpMain)
    Me.MaximumSize = New System.Drawing.Size(460, 243)
    Me.MinimumSize = New System.Drawing.Size(225, 115)
    Me.Name = "uctWizardDimensionSet"
    Me.tlpMain.ResumeLayout(False)
    Me.tlpMain.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents tlpMain As TableLayoutPanel
  Friend WithEvents Label1 As Label
  Friend WithEvents cmbDimensionSet As ComboBox
  Friend WithEvents Label2 As Label
  Friend WithEvents cmbDimensionSetGroup As ComboBox
  Friend WithEvents lblLanguage As Label
  Friend WithEvents cmbLanguage As ComboBox
End Class
