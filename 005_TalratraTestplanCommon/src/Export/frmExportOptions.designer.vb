Namespace Talratra.Testplan.Common.Export
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportOptions))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.grpFileInfo = New System.Windows.Forms.GroupBox()
        Me.tlpFile = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFileType = New System.Windows.Forms.Label()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.lblExcelTemplateFileName = New System.Windows.Forms.Label()
        Me.cmbFileType = New System.Windows.Forms.ComboBox()
        Me.txtTargetFileName = New System.Windows.Forms.TextBox()
        Me.txtExcelTemplateFileName = New System.Windows.Forms.TextBox()
        Me.btnSelectTargetFileName = New System.Windows.Forms.Button()
        Me.btnSelectExcelTemplate = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkHideWorksheet = New System.Windows.Forms.CheckBox()
        Me.lblPrefix = New System.Windows.Forms.Label()
        Me.txtPrefix = New System.Windows.Forms.TextBox()
        Me.lblCreatePDFTarget = New System.Windows.Forms.Label()
        Me.chkCreatePDFTarget = New System.Windows.Forms.CheckBox()
        Me.lblCreatePDFSource = New System.Windows.Forms.Label()
        Me.chkCreatePDFSource = New System.Windows.Forms.CheckBox()
        Me.lblExportAuthorData = New System.Windows.Forms.Label()
        Me.chkExportAuthorData = New System.Windows.Forms.CheckBox()
        Me.grpCommonTolerances = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAddTolerances = New System.Windows.Forms.Label()
        Me.lblToleranceClass = New System.Windows.Forms.Label()
        Me.cmbCommonTolerances = New System.Windows.Forms.ComboBox()
        Me.chkAddTolerances = New System.Windows.Forms.CheckBox()
        Me.lblCustomToleranceLength = New System.Windows.Forms.Label()
        Me.lblCustomToleranceChamfer = New System.Windows.Forms.Label()
        Me.lblCustomToleranceAngle = New System.Windows.Forms.Label()
        Me.ctLength = New Talratra.Testplan.Common.uctCustomTolerance()
        Me.ctChamfer = New Talratra.Testplan.Common.uctCustomTolerance()
        Me.ctAngle = New Talratra.Testplan.Common.uctCustomTolerance()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.grpTestplanType = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTestplanType = New System.Windows.Forms.Label()
        Me.cmbTestplanTypes = New System.Windows.Forms.ComboBox()
        Me.tlpMain.SuspendLayout()
        Me.grpFileInfo.SuspendLayout()
        Me.tlpFile.SuspendLayout()
        Me.grpCommonTolerances.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpTestplanType.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.grpFileInfo, 1, 2)
        Me.tlpMain.Controls.Add(Me.grpCommonTolerances, 1, 3)
        Me.tlpMain.Controls.Add(Me.btnCancel, 2, 4)
        Me.tlpMain.Controls.Add(Me.btnExport, 1, 4)
        Me.tlpMain.Controls.Add(Me.grpTestplanType, 1, 1)
        Me.tlpMain.Name = "tlpMain"
        '
        'grpFileInfo
        '
        Me.tlpMain.SetColumnSpan(Me.grpFileInfo, 2)
        Me.grpFileInfo.Controls.Add(Me.tlpFile)
        resources.ApplyResources(Me.grpFileInfo, "grpFileInfo")
        Me.grpFileInfo.Name = "grpFileInfo"
        Me.grpFileInfo.TabStop = False
        '
        'tlpFile
        '
        resources.ApplyResources(Me.tlpFile, "tlpFile")
        Me.tlpFile.Controls.Add(Me.lblFileType, 1, 1)
        Me.tlpFile.Controls.Add(Me.lblFileName, 1, 3)
        Me.tlpFile.Controls.Add(Me.lblExcelTemplateFileName, 1, 4)
        Me.tlpFile.Controls.Add(Me.cmbFileType, 2, 1)
        Me.tlpFile.Controls.Add(Me.txtTargetFileName, 2, 3)
        Me.tlpFile.Controls.Add(Me.txtExcelTemplateFileName, 2, 4)
        Me.tlpFile.Controls.Add(Me.btnSelectTargetFileName, 3, 3)
        Me.tlpFile.Controls.Add(Me.btnSelectExcelTemplate, 3, 4)
        Me.tlpFile.Controls.Add(Me.Label1, 1, 5)
        Me.tlpFile.Controls.Add(Me.chkHideWorksheet, 2, 5)
        Me.tlpFile.Controls.Add(Me.lblPrefix, 1, 2)
        Me.tlpFile.Controls.Add(Me.txtPrefix, 2, 2)
        Me.tlpFile.Controls.Add(Me.lblCreatePDFTarget, 1, 6)
        Me.tlpFile.Controls.Add(Me.chkCreatePDFTarget, 2, 6)
        Me.tlpFile.Controls.Add(Me.lblCreatePDFSource, 1, 7)
        Me.tlpFile.Controls.Add(Me.chkCreatePDFSource, 2, 7)
        Me.tlpFile.Controls.Add(Me.lblExportAuthorData, 1, 8)
        Me.tlpFile.Controls.Add(Me.chkExportAuthorData, 2, 8)
        Me.tlpFile.Name = "tlpFile"
        '
        'lblFileType
        '
        resources.ApplyResources(Me.lblFileType, "lblFileType")
        Me.lblFileType.Name = "lblFileType"
        '
        'lblFileName
        '
        resources.ApplyResources(Me.lblFileName, "lblFileName")
        Me.lblFileName.Name = "lblFileName"
        '
        'lblExcelTemplateFileName
        '
        resources.ApplyResources(Me.lblExcelTemplateFileName, "lblExcelTemplateFileName")
        Me.lblExcelTemplateFileName.Name = "lblExcelTemplateFileName"
        '
        'cmbFileType
        '
        resources.ApplyResources(Me.cmbFileType, "cmbFileType")
        Me.cmbFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFileType.FormattingEnabled = True
        Me.cmbFileType.Name = "cmbFileType"
        '
        'txtTargetFileName
        '
        resources.ApplyResources(Me.txtTargetFileName, "txtTargetFileName")
        Me.txtTargetFileName.Name = "txtTargetFileName"
        Me.txtTargetFileName.ReadOnly = True
        '
        'txtExcelTemplateFileName
        '
        resources.ApplyResources(Me.txtExcelTemplateFileName, "txtExcelTemplateFileName")
        Me.txtExcelTemplateFileName.Name = "txtExcelTemplateFileName"
        Me.txtExcelTemplateFileName.ReadOnly = True
        '
        'btnSelectTargetFileName
        '
        resources.ApplyResources(Me.btnSelectTargetFileName, "btnSelectTargetFileName")
        Me.btnSelectTargetFileName.Name = "btnSelectTargetFileName"
        Me.btnSelectTargetFileName.UseVisualStyleBackColor = True
        '
        'btnSelectExcelTemplate
        '
        resources.ApplyResources(Me.btnSelectExcelTemplate, "btnSelectExcelTemplate")
        Me.btnSelectExcelTemplate.Name = "btnSelectExcelTemplate"
        Me.btnSelectExcelTemplate.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chkHideWorksheet
        '
        resources.ApplyResources(Me.chkHideWorksheet, "chkHideWorksheet")
        Me.chkHideWorksheet.Name = "chkHideWorksheet"
        Me.chkHideWorksheet.UseVisualStyleBackColor = True
        '
        'lblPrefix
        '
        resources.ApplyResources(Me.lblPrefix, "lblPrefix")
        Me.lblPrefix.Name = "lblPrefix"
        '
        'txtPrefix
        '
        resources.ApplyResources(Me.txtPrefix, "txtPrefix")
        Me.txtPrefix.Name = "txtPrefix"
        '
        'lblCreatePDFTarget
        '
        resources.ApplyResources(Me.lblCreatePDFTarget, "lblCreatePDFTarget")
        Me.lblCreatePDFTarget.Name = "lblCreatePDFTarget"
        '
        'chkCreatePDFTarget
        '
        resources.ApplyResources(Me.chkCreatePDFTarget, "chkCreatePDFTarget")
        Me.chkCreatePDFTarget.Name = "chkCreatePDFTarget"
        Me.chkCreatePDFTarget.UseVisualStyleBackColor = True
        '
        'lblCreatePDFSource
        '
        resources.ApplyResources(Me.lblCreatePDFSource, "lblCreatePDFSource")
        Me.lblCreatePDFSource.Name = "lblCreatePDFSource"
        '
        'chkCreatePDFSource
        '
        resources.ApplyResources(Me.chkCreatePDFSource, "chkCreatePDFSource")
        Me.chkCreatePDFSource.Name = "chkCreatePDFSource"
        Me.chkCreatePDFSource.UseVisualStyleBackColor = True
        '
        'lblExportAuthorData
        '
        resources.ApplyResources(Me.lblExportAuthorData, "lblExportAuthorData")
        Me.lblExportAuthorData.Name = "lblExportAuthorData"
        '
        'chkExportAuthorData
        '
        resources.ApplyResources(Me.chkExportAuthorData, "chkExportAuthorData")
        Me.chkExportAuthorData.Name = "chkExportAuthorData"
        Me.chkExportAuthorData.UseVisualStyleBackColor = True
        '
        'grpCommonTolerances
        '
        Me.tlpMain.SetColumnSpan(Me.grpCommonTolerances, 2)
        Me.grpCommonTolerances.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.grpCommonTolerances, "grpCommonTolerances")
        Me.grpCommonTolerances.Name = "grpCommonTolerances"
        Me.grpCommonTolerances.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lblAddTolerances, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblToleranceClass, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbCommonTolerances, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkAddTolerances, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCustomToleranceLength, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCustomToleranceChamfer, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCustomToleranceAngle, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.ctLength, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ctChamfer, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.ctAngle, 2, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblAddTolerances
        '
        resources.ApplyResources(Me.lblAddTolerances, "lblAddTolerances")
        Me.lblAddTolerances.Name = "lblAddTolerances"
        '
        'lblToleranceClass
        '
        resources.ApplyResources(Me.lblToleranceClass, "lblToleranceClass")
        Me.lblToleranceClass.Name = "lblToleranceClass"
        '
        'cmbCommonTolerances
        '
        resources.ApplyResources(Me.cmbCommonTolerances, "cmbCommonTolerances")
        Me.cmbCommonTolerances.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCommonTolerances.FormattingEnabled = True
        Me.cmbCommonTolerances.Name = "cmbCommonTolerances"
        '
        'chkAddTolerances
        '
        resources.ApplyResources(Me.chkAddTolerances, "chkAddTolerances")
        Me.chkAddTolerances.Name = "chkAddTolerances"
        Me.chkAddTolerances.UseVisualStyleBackColor = True
        '
        'lblCustomToleranceLength
        '
        resources.ApplyResources(Me.lblCustomToleranceLength, "lblCustomToleranceLength")
        Me.lblCustomToleranceLength.Name = "lblCustomToleranceLength"
        '
        'lblCustomToleranceChamfer
        '
        resources.ApplyResources(Me.lblCustomToleranceChamfer, "lblCustomToleranceChamfer")
        Me.lblCustomToleranceChamfer.Name = "lblCustomToleranceChamfer"
        '
        'lblCustomToleranceAngle
        '
        resources.ApplyResources(Me.lblCustomToleranceAngle, "lblCustomToleranceAngle")
        Me.lblCustomToleranceAngle.Name = "lblCustomToleranceAngle"
        '
        'ctLength
        '
        resources.ApplyResources(Me.ctLength, "ctLength")
        Me.ctLength.Name = "ctLength"
        '
        'ctChamfer
        '
        resources.ApplyResources(Me.ctChamfer, "ctChamfer")
        Me.ctChamfer.Name = "ctChamfer"
        '
        'ctAngle
        '
        resources.ApplyResources(Me.ctAngle, "ctAngle")
        Me.ctAngle.Name = "ctAngle"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        resources.ApplyResources(Me.btnExport, "btnExport")
        Me.btnExport.Name = "btnExport"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'grpTestplanType
        '
        Me.tlpMain.SetColumnSpan(Me.grpTestplanType, 2)
        Me.grpTestplanType.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.grpTestplanType, "grpTestplanType")
        Me.grpTestplanType.Name = "grpTestplanType"
        Me.grpTestplanType.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.lblTestplanType, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cmbTestplanTypes, 2, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'lblTestplanType
        '
        resources.ApplyResources(Me.lblTestplanType, "lblTestplanType")
        Me.lblTestplanType.Name = "lblTestplanType"
        '
        'cmbTestplanTypes
        '
        resources.ApplyResources(Me.cmbTestplanTypes, "cmbTestplanTypes")
        Me.cmbTestplanTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTestplanTypes.FormattingEnabled = True
        Me.cmbTestplanTypes.Name = "cmbTestplanTypes"
        '
        'frmExportOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportOptions"
        Me.ShowIcon = False
        Me.tlpMain.ResumeLayout(False)
        Me.grpFileInfo.ResumeLayout(False)
        Me.tlpFile.ResumeLayout(False)
        Me.tlpFile.PerformLayout()
        Me.grpCommonTolerances.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpTestplanType.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents grpFileInfo As GroupBox
    Friend WithEvents tlpFile As TableLayoutPanel
    Friend WithEvents lblFileType As Label
    Friend WithEvents lblFileName As Label
    Friend WithEvents lblExcelTemplateFileName As Label
    Friend WithEvents cmbFileType As ComboBox
    Friend WithEvents txtTargetFileName As TextBox
    Friend WithEvents txtExcelTemplateFileName As TextBox
    Friend WithEvents btnSelectTargetFileName As Button
    Friend WithEvents btnSelectExcelTemplate As Button
    Friend WithEvents grpCommonTolerances As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblAddTolerances As Label
    Friend WithEvents lblToleranceClass As Label
    Friend WithEvents cmbCommonTolerances As ComboBox
    Friend WithEvents chkAddTolerances As CheckBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnExport As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents chkHideWorksheet As CheckBox
    Friend WithEvents lblPrefix As Label
    Friend WithEvents txtPrefix As TextBox
    Friend WithEvents lblCreatePDFTarget As Label
    Friend WithEvents chkCreatePDFTarget As CheckBox
    Friend WithEvents lblCustomToleranceChamfer As Label
    Friend WithEvents lblCustomToleranceAngle As Label
    Friend WithEvents lblCustomToleranceLength As Label
    Friend WithEvents ctLength As uctCustomTolerance
    Friend WithEvents ctChamfer As uctCustomTolerance
    Friend WithEvents ctAngle As uctCustomTolerance
    Friend WithEvents grpTestplanType As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents lblTestplanType As Label
    Friend WithEvents cmbTestplanTypes As ComboBox
    Friend WithEvents lblCreatePDFSource As Label
    Friend WithEvents chkCreatePDFSource As CheckBox
    Friend WithEvents lblExportAuthorData As Label
    Friend WithEvents chkExportAuthorData As CheckBox
End Class
End Namespace
