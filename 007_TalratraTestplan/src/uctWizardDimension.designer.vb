<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctWizardDimension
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctWizardDimension))
    Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
    Me.txtDimension = New System.Windows.Forms.TextBox()
    Me.lblName = New System.Windows.Forms.Label()
    Me.lblValue = New System.Windows.Forms.Label()
    Me.txtValue = New System.Windows.Forms.TextBox()
    Me.tlpMain.SuspendLayout()
    Me.SuspendLayout()
    '
    'tlpMain
    '
    resources.ApplyResources(Me.tlpMain, "tlpMain")
    Me.tlpMain.Controls.Add(Me.txtDimension, 1, 2)
    Me.tlpMain.Controls.Add(Me.lblName, 1, 1)
    Me.tlpMain.Controls.Add(Me.lblValue, 1, 3)
    Me.tlpMain.Controls.Add(Me.txtValue, 1, 4)
    Me.tlpMain.Name = "tlpMain"
    '
    'txtDimension
    '
    resources.ApplyResources(Me.txtDimension, "txtDimension")
    Me.txtDimension.Name = "txtDimension"
    '
    'lblName
    '
    resources.ApplyResources(Me.lblName, "lblName")
    Me.lblName.Name = "lblName"
    '
    'lblValue
    '
    resources.ApplyResources(Me.lblValue, "lblValue")
    Me.lblValue.Name = "lblValue"
    '
    'txtValue
    '
    resources.ApplyResources(Me.txtValue, "txtValue")
    Me.txtValue.Name = "txtValue"
    '
    'uctWizardDimension
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.tlpMain)
    Me.Name = "uctWizardDimension"
    Me.tlpMain.ResumeLayout(False)
    Me.tlpMain.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents tlpMain As TableLayoutPanel
  Friend WithEvents txtDimension As TextBox
  Friend WithEvents lblName As Label
  Friend WithEvents lblValue As Label
  Friend WithEvents txtValue As TextBox
End Class
