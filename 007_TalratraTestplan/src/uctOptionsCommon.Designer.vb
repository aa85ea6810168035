<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class uctOptionsCommon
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsCommon))
        Me.grpCommon = New System.Windows.Forms.GroupBox()
        Me.tlpCommon = New System.Windows.Forms.TableLayoutPanel()
        Me.txtSettingsPath = New System.Windows.Forms.TextBox()
        Me.lblSettingsPath = New System.Windows.Forms.Label()
        Me.btnSelectFolder = New System.Windows.Forms.Button()
        Me.btnActivatePaste = New System.Windows.Forms.Button()
        Me.grpBehaviour = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkSymbolActiveSheet = New System.Windows.Forms.CheckBox()
        Me.chkDisableNumberChange = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbFileProperties = New System.Windows.Forms.ComboBox()
        Me.txtPropertyValue = New System.Windows.Forms.TextBox()
        Me.chkRefreshStampData = New System.Windows.Forms.CheckBox()
        Me.grpDimensionSets = New System.Windows.Forms.GroupBox()
        Me.tlpDimensionSets = New System.Windows.Forms.TableLayoutPanel()
        Me.rbSingleSelection = New System.Windows.Forms.RadioButton()
        Me.rbMultiSelction = New System.Windows.Forms.RadioButton()
        Me.chkExcludeOrigin = New System.Windows.Forms.CheckBox()
        Me.chkExcludeReferenceDimension = New System.Windows.Forms.CheckBox()
        Me.grpCommon.SuspendLayout()
        Me.tlpCommon.SuspendLayout()
        Me.grpBehaviour.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpDimensionSets.SuspendLayout()
        Me.tlpDimensionSets.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpCommon
        '
        Me.grpCommon.Controls.Add(Me.tlpCommon)
        resources.ApplyResources(Me.grpCommon, "grpCommon")
        Me.grpCommon.Name = "grpCommon"
        Me.grpCommon.TabStop = False
        '
        'tlpCommon
        '
        resources.ApplyResources(Me.tlpCommon, "tlpCommon")
        Me.tlpCommon.Controls.Add(Me.txtSettingsPath, 2, 0)
        Me.tlpCommon.Controls.Add(Me.lblSettingsPath, 1, 0)
        Me.tlpCommon.Controls.Add(Me.btnSelectFolder, 6, 0)
        Me.tlpCommon.Controls.Add(Me.btnActivatePaste, 4, 0)
        Me.tlpCommon.Name = "tlpCommon"
        Me.tlpCommon.SetColumnSpan(Me.txtSettingsPath, 2)
        '
        'txtSettingsPath
        '
        resources.ApplyResources(Me.txtSettingsPath, "txtSettingsPath")
        Me.txtSettingsPath.Name = "txtSettingsPath"
        Me.txtSettingsPath.ReadOnly = True
        '
        'lblSettingsPath
        '
        resources.ApplyResources(Me.lblSettingsPath, "lblSettingsPath")
        Me.lblSettingsPath.Name = "lblSettingsPath"
        '
        'btnSelectFolder
        '
        resources.ApplyResources(Me.btnSelectFolder, "btnSelectFolder")
        Me.btnSelectFolder.Name = "btnSelectFolder"
        Me.btnSelectFolder.UseVisualStyleBackColor = True
        '
        'btnActivatePaste
        '
        resources.ApplyResources(Me.btnActivatePaste, "btnActivatePaste")
        Me.btnActivatePaste.Image = Global.Talratra.Testplan.My.Resources.Resources.pencil_small
        Me.btnActivatePaste.Name = "btnActivatePaste"
        Me.btnActivatePaste.UseVisualStyleBackColor = True
        '
        'grpBehaviour
        '
        Me.grpBehaviour.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.grpBehaviour, "grpBehaviour")
        Me.grpBehaviour.Name = "grpBehaviour"
        Me.grpBehaviour.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.chkSymbolActiveSheet, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDisableNumberChange, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbFileProperties, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPropertyValue, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkRefreshStampData, 1, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'chkSymbolActiveSheet
        '
        resources.ApplyResources(Me.chkSymbolActiveSheet, "chkSymbolActiveSheet")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkSymbolActiveSheet, 3)
        Me.chkSymbolActiveSheet.Name = "chkSymbolActiveSheet"
        Me.chkSymbolActiveSheet.UseVisualStyleBackColor = True
        '
        'chkDisableNumberChange
        '
        resources.ApplyResources(Me.chkDisableNumberChange, "chkDisableNumberChange")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkDisableNumberChange, 3)
        Me.chkDisableNumberChange.Name = "chkDisableNumberChange"
        Me.chkDisableNumberChange.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'cmbFileProperties
        '
        resources.ApplyResources(Me.cmbFileProperties, "cmbFileProperties")
        Me.cmbFileProperties.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFileProperties.FormattingEnabled = True
        Me.cmbFileProperties.Name = "cmbFileProperties"
        '
        'txtPropertyValue
        '
        resources.ApplyResources(Me.txtPropertyValue, "txtPropertyValue")
        Me.txtPropertyValue.Name = "txtPropertyValue"
        '
        'chkRefreshStampData
        '
        resources.ApplyResources(Me.chkRefreshStampData, "chkRefreshStampData")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkRefreshStampData, 3)
        Me.chkRefreshStampData.Name = "chkRefreshStampData"
        Me.chkRefreshStampData.UseVisualStyleBackColor = True
        '
        'grpDimensionSets
        '
        Me.grpDimensionSets.Controls.Add(Me.tlpDimensionSets)
        resources.ApplyResources(Me.grpDimensionSets, "grpDimensionSets")
        Me.grpDimensionSets.Name = "grpDimensionSets"
        Me.grpDimensionSets.TabStop = False
        '
        'tlpDimensionSets
        '
        resources.ApplyResources(Me.tlpDimensionSets, "tlpDimensionSets")
        Me.tlpDimensionSets.Controls.Add(Me.rbSingleSelection, 1, 0)
        Me.tlpDimensionSets.Controls.Add(Me.rbMultiSelction, 1, 1)
        Me.tlpDimensionSets.Controls.Add(Me.chkExcludeOrigin, 2, 2)
        Me.tlpDimensionSets.Controls.Add(Me.chkExcludeReferenceDimension, 2, 3)
        Me.tlpDimensionSets.Name = "tlpDimensionSets"
        '
        'rbSingleSelection
        '
        resources.ApplyResources(Me.rbSingleSelection, "rbSingleSelection")
        Me.tlpDimensionSets.SetColumnSpan(Me.rbSingleSelection, 3)
        Me.rbSingleSelection.Name = "rbSingleSelection"
        Me.rbSingleSelection.UseVisualStyleBackColor = True
        '
        'rbMultiSelction
        '
        resources.ApplyResources(Me.rbMultiSelction, "rbMultiSelction")
        Me.rbMultiSelction.Checked = True
        Me.tlpDimensionSets.SetColumnSpan(Me.rbMultiSelction, 3)
        Me.rbMultiSelction.Name = "rbMultiSelction"
        Me.rbMultiSelction.TabStop = True
        Me.rbMultiSelction.UseVisualStyleBackColor = True
        '
        'chkExcludeOrigin
        '
        resources.ApplyResources(Me.chkExcludeOrigin, "chkExcludeOrigin")
        Me.chkExcludeOrigin.Checked = True
        Me.chkExcludeOrigin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExcludeOrigin.Name = "chkExcludeOrigin"
        Me.chkExcludeOrigin.UseVisualStyleBackColor = True
        '
        'chkExcludeReferenceDimension
        '
        resources.ApplyResources(Me.chkExcludeReferenceDimension, "chkExcludeReferenceDimension")
        Me.tlpDimensionSets.SetColumnSpan(Me.chkExcludeReferenceDimension, 2)
        Me.chkExcludeReferenceDimension.Name = "chkExcludeReferenceDimension"
        Me.chkExcludeReferenceDimension.UseVisualStyleBackColor = True
        '
        'uctOptionsCommon
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpDimensionSets)
        Me.Controls.Add(Me.grpBehaviour)
        Me.Controls.Add(Me.grpCommon)
        Me.Name = "uctOptionsCommon"
        Me.grpCommon.ResumeLayout(False)
        Me.tlpCommon.ResumeLayout(False)
        Me.tlpCommon.PerformLayout()
        Me.grpBehaviour.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpDimensionSets.ResumeLayout(False)
        Me.tlpDimensionSets.ResumeLayout(False)
        Me.tlpDimensionSets.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpCommon As GroupBox
    Friend WithEvents tlpCommon As TableLayoutPanel
    Friend WithEvents txtSettingsPath As TextBox
    Friend WithEvents lblSettingsPath As Label
    Friend WithEvents btnSelectFolder As Button
    Friend WithEvents grpBehaviour As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents chkSymbolActiveSheet As CheckBox
    Friend WithEvents btnActivatePaste As Button
    Friend WithEvents chkDisableNumberChange As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbFileProperties As ComboBox
    Friend WithEvents txtPropertyValue As TextBox
    Friend WithEvents grpDimensionSets As GroupBox
    Friend WithEvents tlpDimensionSets As TableLayoutPanel
    Friend WithEvents rbSingleSelection As RadioButton
    Friend WithEvents rbMultiSelction As RadioButton
    Friend WithEvents chkExcludeOrigin As CheckBox
    Friend WithEvents chkExcludeReferenceDimension As CheckBox
    Friend WithEvents chkRefreshStampData As CheckBox
End Class
