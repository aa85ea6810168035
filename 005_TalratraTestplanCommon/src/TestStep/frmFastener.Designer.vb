Namespace Talratra.Testplan.Common.TestStep
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFastener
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFastener))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblStandard = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.lblFit = New System.Windows.Forms.Label()
        Me.cmbStandard = New System.Windows.Forms.ComboBox()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.cmbSize = New System.Windows.Forms.ComboBox()
        Me.cmbFitType = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStandard, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblType, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSize, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFit, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbStandard, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbType, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbSize, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbFitType, 1, 8)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblStandard
        '
        resources.ApplyResources(Me.lblStandard, "lblStandard")
        Me.lblStandard.Name = "lblStandard"
        '
        'lblType
        '
        resources.ApplyResources(Me.lblType, "lblType")
        Me.lblType.Name = "lblType"
        '
        'lblSize
        '
        resources.ApplyResources(Me.lblSize, "lblSize")
        Me.lblSize.Name = "lblSize"
        '
        'lblFit
        '
        resources.ApplyResources(Me.lblFit, "lblFit")
        Me.lblFit.Name = "lblFit"
        '
        'cmbStandard
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbStandard, 2)
        resources.ApplyResources(Me.cmbStandard, "cmbStandard")
        Me.cmbStandard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStandard.FormattingEnabled = True
        Me.cmbStandard.Name = "cmbStandard"
        '
        'cmbType
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbType, 2)
        resources.ApplyResources(Me.cmbType, "cmbType")
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Name = "cmbType"
        '
        'cmbSize
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbSize, 2)
        resources.ApplyResources(Me.cmbSize, "cmbSize")
        Me.cmbSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSize.FormattingEnabled = True
        Me.cmbSize.Name = "cmbSize"
        '
        'cmbFitType
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbFitType, 2)
        resources.ApplyResources(Me.cmbFitType, "cmbFitType")
        Me.cmbFitType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFitType.FormattingEnabled = True
        Me.cmbFitType.Name = "cmbFitType"
        '
        'frmFastener
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmFastener"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents lblStandard As Label
    Friend WithEvents lblType As Label
    Friend WithEvents lblSize As Label
    Friend WithEvents lblFit As Label
    Friend WithEvents cmbStandard As ComboBox
    Friend WithEvents cmbType As ComboBox
    Friend WithEvents cmbSize As ComboBox
    Friend WithEvents cmbFitType As ComboBox
End Class
End Namespace
