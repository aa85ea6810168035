Namespace Talratra.Testplan.Common.Project
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctProjectParameterEditor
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
        Me.gridParameter = New DevExpress.XtraVerticalGrid.VGridControl()
        CType(Me.gridParameter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridParameter
        '
        Me.gridParameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridParameter.LayoutStyle = DevExpress.XtraVerticalGrid.LayoutViewStyle.SingleRecordView
        Me.gridParameter.Location = New System.Drawing.Point(0, 0)
        Me.gridParameter.Name = "gridParameter"
        Me.gridParameter.OptionsView.AutoScaleBands = True
        Me.gridParameter.Size = New System.Drawing.Size(445, 374)
        Me.gridParameter.TabIndex = 0
        '
        'uctProjectParameterEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gridParameter)
        Me.Name = "uctProjectParameterEditor"
        Me.Size = New System.Drawing.Size(445, 374)
        CType(Me.gridParameter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gridParameter As DevExpress.XtraVerticalGrid.VGridControl

End Class
End Namespace
