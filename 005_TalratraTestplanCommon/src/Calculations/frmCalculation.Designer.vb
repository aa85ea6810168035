Namespace Talratra.Testplan.Common.Calculations
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalculation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalculation))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblResultType = New System.Windows.Forms.Label()
        Me.lblFormula = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cmbResultType = New System.Windows.Forms.ComboBox()
        Me.txtFormula = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblValues = New System.Windows.Forms.Label()
        Me.lbValues = New System.Windows.Forms.ListBox()
        Me.lblFunctions = New System.Windows.Forms.Label()
        Me.lbFunctions = New System.Windows.Forms.ListBox()
        Me.lblTestValues = New System.Windows.Forms.Label()
        Me.gridTestValues = New DevExpress.XtraVerticalGrid.VGridControl()
        Me.pibState = New System.Windows.Forms.PictureBox()
        Me.btnParse = New System.Windows.Forms.Button()
        Me.lblTestResult = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.gridTestValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pibState, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 5, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 4, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.lblName, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblResultType, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFormula, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtName, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbResultType, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFormula, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.pibState, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnParse, 6, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTestResult, 2, 7)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnCancel, 2)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblName, 3)
        Me.lblName.Name = "lblName"
        '
        'lblResultType
        '
        resources.ApplyResources(Me.lblResultType, "lblResultType")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblResultType, 3)
        Me.lblResultType.Name = "lblResultType"
        '
        'lblFormula
        '
        resources.ApplyResources(Me.lblFormula, "lblFormula")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblFormula, 3)
        Me.lblFormula.Name = "lblFormula"
        '
        'txtName
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtName, 3)
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        '
        'cmbResultType
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbResultType, 3)
        resources.ApplyResources(Me.cmbResultType, "cmbResultType")
        Me.cmbResultType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResultType.FormattingEnabled = True
        Me.cmbResultType.Name = "cmbResultType"
        '
        'txtFormula
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtFormula, 5)
        resources.ApplyResources(Me.txtFormula, "txtFormula")
        Me.txtFormula.Name = "txtFormula"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.lblValues, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lbValues, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblFunctions, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lbFunctions, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTestValues, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.gridTestValues, 2, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'lblValues
        '
        resources.ApplyResources(Me.lblValues, "lblValues")
        Me.lblValues.Name = "lblValues"
        '
        'lbValues
        '
        resources.ApplyResources(Me.lbValues, "lbValues")
        Me.lbValues.FormattingEnabled = True
        Me.lbValues.Name = "lbValues"
        '
        'lblFunctions
        '
        resources.ApplyResources(Me.lblFunctions, "lblFunctions")
        Me.lblFunctions.Name = "lblFunctions"
        '
        'lbFunctions
        '
        resources.ApplyResources(Me.lbFunctions, "lbFunctions")
        Me.lbFunctions.FormattingEnabled = True
        Me.lbFunctions.Name = "lbFunctions"
        '
        'lblTestValues
        '
        resources.ApplyResources(Me.lblTestValues, "lblTestValues")
        Me.lblTestValues.Name = "lblTestValues"
        '
        'gridTestValues
        '
        resources.ApplyResources(Me.gridTestValues, "gridTestValues")
        Me.gridTestValues.Name = "gridTestValues"
        Me.gridTestValues.OptionsView.AutoScaleBands = True
        '
        'pibState
        '
        resources.ApplyResources(Me.pibState, "pibState")
        Me.pibState.Image = Global.My.Resources.Resources.tick
        Me.pibState.Name = "pibState"
        Me.pibState.TabStop = False
        '
        'btnParse
        '
        resources.ApplyResources(Me.btnParse, "btnParse")
        Me.btnParse.Image = Global.My.Resources.Resources.compile_16
        Me.btnParse.Name = "btnParse"
        Me.btnParse.UseVisualStyleBackColor = True
        '
        'lblTestResult
        '
        resources.ApplyResources(Me.lblTestResult, "lblTestResult")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblTestResult, 4)
        Me.lblTestResult.Name = "lblTestResult"
        '
        'frmCalculation
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmCalculation"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.gridTestValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pibState, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblName As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents txtName As TextBox
    Friend WithEvents lblResultType As Label
    Friend WithEvents lblFormula As Label
    Friend WithEvents cmbResultType As ComboBox
    Friend WithEvents txtFormula As TextBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents lblValues As Label
    Friend WithEvents lbValues As ListBox
    Friend WithEvents lblFunctions As Label
    Friend WithEvents lbFunctions As ListBox
    Friend WithEvents lblTestValues As Label
    Friend WithEvents gridTestValues As DevExpress.XtraVerticalGrid.VGridControl
    Friend WithEvents pibState As PictureBox
    Friend WithEvents btnParse As Button
    Friend WithEvents lblTestResult As Label
End Class
End Namespace
