Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctCustomTolerance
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.numMaxValue = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.numMinValue = New System.Windows.Forms.NumericUpDown()
        Me.cmbUnit = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.numMaxValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMinValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.Label1.Size = New System.Drawing.Size(13, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "+"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numMaxValue
        '
        Me.numMaxValue.DecimalPlaces = 3
        Me.numMaxValue.Dock = System.Windows.Forms.DockStyle.Left
        Me.numMaxValue.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numMaxValue.Location = New System.Drawing.Point(13, 0)
        Me.numMaxValue.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numMaxValue.Name = "numMaxValue"
        Me.numMaxValue.Size = New System.Drawing.Size(70, 20)
        Me.numMaxValue.TabIndex = 1
        Me.numMaxValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(83, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.Label2.Size = New System.Drawing.Size(19, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "-"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numMinValue
        '
        Me.numMinValue.DecimalPlaces = 3
        Me.numMinValue.Dock = System.Windows.Forms.DockStyle.Left
        Me.numMinValue.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numMinValue.Location = New System.Drawing.Point(102, 0)
        Me.numMinValue.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numMinValue.Name = "numMinValue"
        Me.numMinValue.Size = New System.Drawing.Size(70, 20)
        Me.numMinValue.TabIndex = 3
        Me.numMinValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbUnit
        '
        Me.cmbUnit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnit.FormattingEnabled = True
        Me.cmbUnit.Location = New System.Drawing.Point(185, 0)
        Me.cmbUnit.Name = "cmbUnit"
        Me.cmbUnit.Size = New System.Drawing.Size(130, 21)
        Me.cmbUnit.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(172, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.Label3.Size = New System.Drawing.Size(13, 21)
        Me.Label3.TabIndex = 5
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'uctCustomTolerance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmbUnit)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.numMinValue)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.numMaxValue)
        Me.Controls.Add(Me.Label1)
        Me.Name = "uctCustomTolerance"
        Me.Size = New System.Drawing.Size(315, 21)
        CType(Me.numMaxValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMinValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents numMaxValue As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents numMinValue As NumericUpDown
    Friend WithEvents cmbUnit As ComboBox
    Friend WithEvents Label3 As Label
End Class
End Namespace
