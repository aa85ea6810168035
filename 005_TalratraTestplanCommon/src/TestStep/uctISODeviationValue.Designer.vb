Namespace Talratra.Testplan.Common.TestStep
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class uctISODeviationValue
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.picError = New System.Windows.Forms.PictureBox()
        CType(Me.picError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(179, 24)
        Me.tlpMain.TabIndex = 0
        '
        'picError
        '
        Me.picError.BackColor = System.Drawing.Color.White
        Me.picError.Image = My.Resources.Resources.exclamation_circle
        Me.picError.Location = New System.Drawing.Point(0, 0)
        Me.picError.Name = "picError"
        Me.picError.Size = New System.Drawing.Size(18, 18)
        Me.picError.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picError.TabIndex = 1
        Me.picError.TabStop = False
        '
        'uctISODeviationValue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picError)
        Me.Controls.Add(Me.tlpMain)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "uctISODeviationValue"
        Me.Size = New System.Drawing.Size(179, 24)
        CType(Me.picError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents picError As PictureBox
End Class
End Namespace
