Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctSurfacePreview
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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.txtSymbol2 = New System.Windows.Forms.TextBox()
        Me.txtRoughness1 = New System.Windows.Forms.TextBox()
        Me.txtRoughness2 = New System.Windows.Forms.TextBox()
        Me.txtProcess = New System.Windows.Forms.TextBox()
        Me.txtSymbol1 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtMachineAllowance = New System.Windows.Forms.TextBox()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.BackColor = System.Drawing.Color.White
        Me.tlpMain.ColumnCount = 5
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Controls.Add(Me.txtSymbol2, 2, 4)
        Me.tlpMain.Controls.Add(Me.txtRoughness1, 3, 3)
        Me.tlpMain.Controls.Add(Me.txtRoughness2, 3, 4)
        Me.tlpMain.Controls.Add(Me.txtProcess, 3, 1)
        Me.tlpMain.Controls.Add(Me.txtSymbol1, 2, 2)
        Me.tlpMain.Controls.Add(Me.TextBox1, 3, 2)
        Me.tlpMain.Controls.Add(Me.txtMachineAllowance, 1, 4)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 6
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Size = New System.Drawing.Size(376, 115)
        Me.tlpMain.TabIndex = 0
        '
        'txtSymbol2
        '
        Me.txtSymbol2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSymbol2.BackColor = System.Drawing.Color.White
        Me.txtSymbol2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSymbol2.Font = New System.Drawing.Font("Y14.5M-2009", 20.25!, System.Drawing.FontStyle.Bold)
        Me.txtSymbol2.Location = New System.Drawing.Point(108, 71)
        Me.txtSymbol2.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSymbol2.Name = "txtSymbol2"
        Me.txtSymbol2.Size = New System.Drawing.Size(50, 30)
        Me.txtSymbol2.TabIndex = 33
        '
        'txtRoughness1
        '
        Me.txtRoughness1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRoughness1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRoughness1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRoughness1.Location = New System.Drawing.Point(159, 49)
        Me.txtRoughness1.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.txtRoughness1.Name = "txtRoughness1"
        Me.txtRoughness1.Size = New System.Drawing.Size(199, 22)
        Me.txtRoughness1.TabIndex = 29
        '
        'txtRoughness2
        '
        Me.txtRoughness2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRoughness2.BackColor = System.Drawing.Color.White
        Me.txtRoughness2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRoughness2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRoughness2.Location = New System.Drawing.Point(158, 71)
        Me.txtRoughness2.Margin = New System.Windows.Forms.Padding(0)
        Me.txtRoughness2.Name = "txtRoughness2"
        Me.txtRoughness2.Size = New System.Drawing.Size(200, 22)
        Me.txtRoughness2.TabIndex = 30
        '
        'txtProcess
        '
        Me.txtProcess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProcess.BackColor = System.Drawing.Color.White
        Me.txtProcess.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtProcess.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProcess.Location = New System.Drawing.Point(159, 21)
        Me.txtProcess.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.txtProcess.Name = "txtProcess"
        Me.txtProcess.Size = New System.Drawing.Size(199, 22)
        Me.txtProcess.TabIndex = 28
        '
        'txtSymbol1
        '
        Me.txtSymbol1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSymbol1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSymbol1.Font = New System.Drawing.Font("Y14.5M-2009", 20.25!, System.Drawing.FontStyle.Bold)
        Me.txtSymbol1.Location = New System.Drawing.Point(110, 43)
        Me.txtSymbol1.Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.txtSymbol1.Name = "txtSymbol1"
        Me.tlpMain.SetRowSpan(Me.txtSymbol1, 2)
        Me.txtSymbol1.Size = New System.Drawing.Size(48, 30)
        Me.txtSymbol1.TabIndex = 32
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Y14.5M-2009", 20.25!, System.Drawing.FontStyle.Bold)
        Me.TextBox1.Location = New System.Drawing.Point(158, 43)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(200, 30)
        Me.TextBox1.TabIndex = 34
        '
        'txtMachineAllowance
        '
        Me.txtMachineAllowance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMachineAllowance.BackColor = System.Drawing.Color.White
        Me.txtMachineAllowance.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMachineAllowance.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMachineAllowance.Location = New System.Drawing.Point(18, 71)
        Me.txtMachineAllowance.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMachineAllowance.Name = "txtMachineAllowance"
        Me.txtMachineAllowance.Size = New System.Drawing.Size(90, 22)
        Me.txtMachineAllowance.TabIndex = 31
        Me.txtMachineAllowance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uctSurfacePreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "uctSurfacePreview"
        Me.Size = New System.Drawing.Size(376, 115)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents txtProcess As TextBox
    Friend WithEvents txtRoughness1 As TextBox
    Friend WithEvents txtSymbol2 As TextBox
    Friend WithEvents txtMachineAllowance As TextBox
    Friend WithEvents txtRoughness2 As TextBox
    Friend WithEvents txtSymbol1 As TextBox
    Friend WithEvents TextBox1 As TextBox
End Class
End Namespace
