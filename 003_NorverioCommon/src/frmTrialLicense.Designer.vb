Namespace Norverio.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrialLicense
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTrialLicense))
        Me.panHeader = New System.Windows.Forms.Panel()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblTrialMessage = New System.Windows.Forms.Label()
        Me.lblDays = New System.Windows.Forms.Label()
        Me.lblTrialDays = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblTimer = New System.Windows.Forms.Label()
        Me.lblRegister = New System.Windows.Forms.LinkLabel()
        Me.lblRequestCode = New System.Windows.Forms.LinkLabel()
        Me.panHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'panHeader
        '
        Me.panHeader.BackColor = System.Drawing.Color.Black
        Me.panHeader.Controls.Add(Me.lblHeader)
        resources.ApplyResources(Me.panHeader, "panHeader")
        Me.panHeader.Name = "panHeader"
        '
        'lblHeader
        '
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Name = "lblHeader"
        '
        'lblTrialMessage
        '
        resources.ApplyResources(Me.lblTrialMessage, "lblTrialMessage")
        Me.lblTrialMessage.Name = "lblTrialMessage"
        '
        'lblDays
        '
        resources.ApplyResources(Me.lblDays, "lblDays")
        Me.lblDays.ForeColor = System.Drawing.Color.Red
        Me.lblDays.Name = "lblDays"
        '
        'lblTrialDays
        '
        resources.ApplyResources(Me.lblTrialDays, "lblTrialDays")
        Me.lblTrialDays.Name = "lblTrialDays"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblTimer
        '
        Me.lblTimer.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.lblTimer, "lblTimer")
        Me.lblTimer.Name = "lblTimer"
        '
        'lblRegister
        '
        resources.ApplyResources(Me.lblRegister, "lblRegister")
        Me.lblRegister.Name = "lblRegister"
        Me.lblRegister.TabStop = True
        '
        'lblRequestCode
        '
        resources.ApplyResources(Me.lblRequestCode, "lblRequestCode")
        Me.lblRequestCode.Name = "lblRequestCode"
        Me.lblRequestCode.TabStop = True
        '
        'frmTrialLicense
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblRequestCode)
        Me.Controls.Add(Me.lblRegister)
        Me.Controls.Add(Me.lblTimer)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblTrialDays)
        Me.Controls.Add(Me.lblDays)
        Me.Controls.Add(Me.lblTrialMessage)
        Me.Controls.Add(Me.panHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTrialLicense"
        Me.panHeader.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panHeader As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblTrialMessage As System.Windows.Forms.Label
    Friend WithEvents lblDays As System.Windows.Forms.Label
    Friend WithEvents lblTrialDays As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblTimer As System.Windows.Forms.Label
    Friend WithEvents lblRegister As System.Windows.Forms.LinkLabel
    Friend WithEvents lblRequestCode As System.Windows.Forms.LinkLabel
End Class
End Namespace
