Namespace Norverio.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectionError
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnectionError))
        Me.tableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnRetry = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pibErrorSymbol = New System.Windows.Forms.PictureBox()
        Me.lblErrorMessage = New System.Windows.Forms.Label()
        Me.grpSettings = New System.Windows.Forms.GroupBox()
        Me.tableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblServerName = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.lblTimeOut = New System.Windows.Forms.Label()
        Me.txtServerName = New System.Windows.Forms.TextBox()
        Me.numPort = New System.Windows.Forms.NumericUpDown()
        Me.numTimeOut = New System.Windows.Forms.NumericUpDown()
        Me.tableLayoutPanel1.SuspendLayout()
        CType(Me.pibErrorSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSettings.SuspendLayout()
        Me.tableLayoutPanel2.SuspendLayout()
        CType(Me.numPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tableLayoutPanel1
        '
        resources.ApplyResources(Me.tableLayoutPanel1, "tableLayoutPanel1")
        Me.tableLayoutPanel1.Controls.Add(Me.btnRetry, 3, 4)
        Me.tableLayoutPanel1.Controls.Add(Me.btnCancel, 4, 4)
        Me.tableLayoutPanel1.Controls.Add(Me.pibErrorSymbol, 1, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.lblErrorMessage, 2, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.grpSettings, 2, 2)
        Me.tableLayoutPanel1.Name = "tableLayoutPanel1"
        '
        'btnRetry
        '
        resources.ApplyResources(Me.btnRetry, "btnRetry")
        Me.btnRetry.Name = "btnRetry"
        Me.btnRetry.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pibErrorSymbol
        '
        resources.ApplyResources(Me.pibErrorSymbol, "pibErrorSymbol")
        Me.pibErrorSymbol.Image = My.Resources.Resources.error_32
        Me.pibErrorSymbol.Name = "pibErrorSymbol"
        Me.pibErrorSymbol.TabStop = False
        '
        'lblErrorMessage
        '
        resources.ApplyResources(Me.lblErrorMessage, "lblErrorMessage")
        Me.tableLayoutPanel1.SetColumnSpan(Me.lblErrorMessage, 3)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        '
        'grpSettings
        '
        Me.tableLayoutPanel1.SetColumnSpan(Me.grpSettings, 3)
        Me.grpSettings.Controls.Add(Me.tableLayoutPanel2)
        resources.ApplyResources(Me.grpSettings, "grpSettings")
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.TabStop = False
        '
        'tableLayoutPanel2
        '
        resources.ApplyResources(Me.tableLayoutPanel2, "tableLayoutPanel2")
        Me.tableLayoutPanel2.Controls.Add(Me.lblServerName, 1, 1)
        Me.tableLayoutPanel2.Controls.Add(Me.lblPort, 1, 2)
        Me.tableLayoutPanel2.Controls.Add(Me.lblTimeOut, 1, 3)
        Me.tableLayoutPanel2.Controls.Add(Me.txtServerName, 2, 1)
        Me.tableLayoutPanel2.Controls.Add(Me.numPort, 2, 2)
        Me.tableLayoutPanel2.Controls.Add(Me.numTimeOut, 2, 3)
        Me.tableLayoutPanel2.Name = "tableLayoutPanel2"
        '
        'lblServerName
        '
        resources.ApplyResources(Me.lblServerName, "lblServerName")
        Me.lblServerName.Name = "lblServerName"
        '
        'lblPort
        '
        resources.ApplyResources(Me.lblPort, "lblPort")
        Me.lblPort.Name = "lblPort"
        '
        'lblTimeOut
        '
        resources.ApplyResources(Me.lblTimeOut, "lblTimeOut")
        Me.lblTimeOut.Name = "lblTimeOut"
        '
        'txtServerName
        '
        resources.ApplyResources(Me.txtServerName, "txtServerName")
        Me.txtServerName.Name = "txtServerName"
        '
        'numPort
        '
        resources.ApplyResources(Me.numPort, "numPort")
        Me.numPort.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numPort.Name = "numPort"
        '
        'numTimeOut
        '
        resources.ApplyResources(Me.numTimeOut, "numTimeOut")
        Me.numTimeOut.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numTimeOut.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numTimeOut.Name = "numTimeOut"
        Me.numTimeOut.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'frmConnectionError
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tableLayoutPanel1)
        Me.Name = "frmConnectionError"
        Me.tableLayoutPanel1.ResumeLayout(False)
        Me.tableLayoutPanel1.PerformLayout()
        CType(Me.pibErrorSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSettings.ResumeLayout(False)
        Me.tableLayoutPanel2.ResumeLayout(False)
        Me.tableLayoutPanel2.PerformLayout()
        CType(Me.numPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnRetry As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pibErrorSymbol As System.Windows.Forms.PictureBox
    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label
    Friend WithEvents grpSettings As System.Windows.Forms.GroupBox
    Friend WithEvents tableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents lblTimeOut As System.Windows.Forms.Label
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents numPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents numTimeOut As System.Windows.Forms.NumericUpDown
End Class
End Namespace
