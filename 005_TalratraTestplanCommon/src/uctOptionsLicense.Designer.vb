Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctOptionsLicense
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsLicense))
        Me.grpLicensing = New System.Windows.Forms.GroupBox()
        Me.tlpLicensing = New System.Windows.Forms.TableLayoutPanel()
        Me.rdbLocalLicense = New System.Windows.Forms.RadioButton()
        Me.rdbNetworkLicensing = New System.Windows.Forms.RadioButton()
        Me.lblServerName = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.lblTimeOut = New System.Windows.Forms.Label()
        Me.txtServerName = New System.Windows.Forms.TextBox()
        Me.numPort = New System.Windows.Forms.NumericUpDown()
        Me.numTimeOut = New System.Windows.Forms.NumericUpDown()
        Me.grpLicensing.SuspendLayout()
        Me.tlpLicensing.SuspendLayout()
        CType(Me.numPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpLicensing
        '
        Me.grpLicensing.Controls.Add(Me.tlpLicensing)
        resources.ApplyResources(Me.grpLicensing, "grpLicensing")
        Me.grpLicensing.Name = "grpLicensing"
        Me.grpLicensing.TabStop = False
        '
        'tlpLicensing
        '
        resources.ApplyResources(Me.tlpLicensing, "tlpLicensing")
        Me.tlpLicensing.Controls.Add(Me.rdbLocalLicense, 1, 1)
        Me.tlpLicensing.Controls.Add(Me.rdbNetworkLicensing, 1, 2)
        Me.tlpLicensing.Controls.Add(Me.lblServerName, 2, 3)
        Me.tlpLicensing.Controls.Add(Me.lblPort, 2, 4)
        Me.tlpLicensing.Controls.Add(Me.lblTimeOut, 2, 5)
        Me.tlpLicensing.Controls.Add(Me.txtServerName, 3, 3)
        Me.tlpLicensing.Controls.Add(Me.numPort, 3, 4)
        Me.tlpLicensing.Controls.Add(Me.numTimeOut, 3, 5)
        Me.tlpLicensing.Name = "tlpLicensing"
        '
        'rdbLocalLicense
        '
        resources.ApplyResources(Me.rdbLocalLicense, "rdbLocalLicense")
        Me.tlpLicensing.SetColumnSpan(Me.rdbLocalLicense, 3)
        Me.rdbLocalLicense.Name = "rdbLocalLicense"
        Me.rdbLocalLicense.TabStop = True
        Me.rdbLocalLicense.UseVisualStyleBackColor = True
        '
        'rdbNetworkLicensing
        '
        resources.ApplyResources(Me.rdbNetworkLicensing, "rdbNetworkLicensing")
        Me.tlpLicensing.SetColumnSpan(Me.rdbNetworkLicensing, 3)
        Me.rdbNetworkLicensing.Name = "rdbNetworkLicensing"
        Me.rdbNetworkLicensing.TabStop = True
        Me.rdbNetworkLicensing.UseVisualStyleBackColor = True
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
        Me.numPort.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numPort.Name = "numPort"
        '
        'numTimeOut
        '
        resources.ApplyResources(Me.numTimeOut, "numTimeOut")
        Me.numTimeOut.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numTimeOut.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numTimeOut.Name = "numTimeOut"
        Me.numTimeOut.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'uctOptionsLicense
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpLicensing)
        Me.Name = "uctOptionsLicense"
        Me.grpLicensing.ResumeLayout(False)
        Me.tlpLicensing.ResumeLayout(False)
        Me.tlpLicensing.PerformLayout()
        CType(Me.numPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpLicensing As GroupBox
    Friend WithEvents tlpLicensing As TableLayoutPanel
    Friend WithEvents rdbLocalLicense As RadioButton
    Friend WithEvents rdbNetworkLicensing As RadioButton
    Friend WithEvents lblServerName As Label
    Friend WithEvents lblPort As Label
    Friend WithEvents lblTimeOut As Label
    Friend WithEvents txtServerName As TextBox
    Friend WithEvents numPort As NumericUpDown
    Friend WithEvents numTimeOut As NumericUpDown
End Class
End Namespace
