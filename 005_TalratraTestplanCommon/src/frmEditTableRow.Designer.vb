Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTableRow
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditTableRow))
    Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
    Me.lblMinValue = New System.Windows.Forms.Label()
    Me.lblMaxValue = New System.Windows.Forms.Label()
    Me.lblDeviation = New System.Windows.Forms.Label()
    Me.numMinValue = New System.Windows.Forms.NumericUpDown()
    Me.numMaxValue = New System.Windows.Forms.NumericUpDown()
    Me.numDeviation = New System.Windows.Forms.NumericUpDown()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.tlpMain.SuspendLayout()
    CType(Me.numMinValue, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.numMaxValue, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.numDeviation, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'tlpMain
    '
    resources.ApplyResources(Me.tlpMain, "tlpMain")
    Me.tlpMain.Controls.Add(Me.lblMinValue, 1, 1)
    Me.tlpMain.Controls.Add(Me.lblMaxValue, 1, 2)
    Me.tlpMain.Controls.Add(Me.lblDeviation, 1, 3)
    Me.tlpMain.Controls.Add(Me.numMinValue, 2, 1)
    Me.tlpMain.Controls.Add(Me.numMaxValue, 2, 2)
    Me.tlpMain.Controls.Add(Me.numDeviation, 2, 3)
    Me.tlpMain.Controls.Add(Me.btnOK, 1, 5)
    Me.tlpMain.Controls.Add(Me.btnCancel, 2, 5)
    Me.tlpMain.Name = "tlpMain"
    '
    'lblMinValue
    '
    resources.ApplyResources(Me.lblMinValue, "lblMinValue")
    Me.lblMinValue.Name = "lblMinValue"
    '
    'lblMaxValue
    '
    resources.ApplyResources(Me.lblMaxValue, "lblMaxValue")
    Me.lblMaxValue.Name = "lblMaxValue"
    '
    'lblDeviation
    '
    resources.ApplyResources(Me.lblDeviation, "lblDeviation")
    Me.lblDeviation.Name = "lblDeviation"
    '
    'numMinValue
    '
    Me.numMinValue.DecimalPlaces = 8
    resources.ApplyResources(Me.numMinValue, "numMinValue")
    Me.numMinValue.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
    Me.numMinValue.Name = "numMinValue"
    '
    'numMaxValue
    '
    Me.numMaxValue.DecimalPlaces = 8
    resources.ApplyResources(Me.numMaxValue, "numMaxValue")
    Me.numMaxValue.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
    Me.numMaxValue.Name = "numMaxValue"
    '
    'numDeviation
    '
    Me.numDeviation.DecimalPlaces = 8
    resources.ApplyResources(Me.numDeviation, "numDeviation")
    Me.numDeviation.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
    Me.numDeviation.Name = "numDeviation"
    '
    'btnOK
    '
    resources.ApplyResources(Me.btnOK, "btnOK")
    Me.btnOK.Name = "btnOK"
    Me.btnOK.UseVisualStyleBackColor = True
    '
    'btnCancel
    '
    resources.ApplyResources(Me.btnCancel, "btnCancel")
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'frmEditTableRow
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.tlpMain)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmEditTableRow"
    Me.ShowInTaskbar = False
    Me.tlpMain.ResumeLayout(false)
    Me.tlpMain.PerformLayout
    CType(Me.numMinValue,System.ComponentModel.ISupportInitialize).EndInit
    CType(Me.numMaxValue,System.ComponentModel.ISupportInitialize).EndInit
    CType(Me.numDeviation,System.ComponentModel.ISupportInitialize).EndInit
    Me.ResumeLayout(false)

End Sub

    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblMinValue As System.Windows.Forms.Label
    Friend WithEvents lblMaxValue As System.Windows.Forms.Label
    Friend WithEvents lblDeviation As System.Windows.Forms.Label
    Friend WithEvents numMinValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMaxValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents numDeviation As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
End Namespace
