<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestPatternParser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTestPatternParser))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDimensionType = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDimensionText = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uctExportPatternEditor = New Talratra.Testplan.uctExportPatternEditor()
        Me.chConditionType = New System.Windows.Forms.ColumnHeader()
        Me.chConditionValue = New System.Windows.Forms.ColumnHeader()
        Me.chConditionNegate = New System.Windows.Forms.ColumnHeader()
        Me.lblMatchingPatterns = New System.Windows.Forms.Label()
        Me.cmbMatchingPatterns = New System.Windows.Forms.ComboBox()
        Me.btnSearchPattern = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbNotMatchingPattern = New System.Windows.Forms.ComboBox()
        Me.lvConditionResult = New System.Windows.Forms.ListView()
        Me.chResultCondition = New System.Windows.Forms.ColumnHeader()
        Me.chResultValue = New System.Windows.Forms.ColumnHeader()
        Me.chResultNegate = New System.Windows.Forms.ColumnHeader()
        Me.chResult = New System.Windows.Forms.ColumnHeader()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lvValues = New System.Windows.Forms.ListView()
        Me.chValueName = New System.Windows.Forms.ColumnHeader()
        Me.chValue = New System.Windows.Forms.ColumnHeader()
        Me.chISO = New System.Windows.Forms.ColumnHeader()
        Me.chLower = New System.Windows.Forms.ColumnHeader()
        Me.chUpper = New System.Windows.Forms.ColumnHeader()
        Me.chPrecision = New System.Windows.Forms.ColumnHeader()
        Me.btnUnlock = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.tlpTestPattern = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tlpTestPattern.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.tlpTestPattern.SetColumnSpan(Me.txtDimensionType, 2)
        '
        'txtDimensionType
        '
        resources.ApplyResources(Me.txtDimensionType, "txtDimensionType")
        Me.txtDimensionType.Name = "txtDimensionType"
        Me.txtDimensionType.ReadOnly = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.tlpTestPattern.SetColumnSpan(Me.txtDimensionText, 2)
        '
        'txtDimensionText
        '
        resources.ApplyResources(Me.txtDimensionText, "txtDimensionText")
        Me.txtDimensionText.Name = "txtDimensionText"
        Me.txtDimensionText.ReadOnly = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uctExportPatternEditor)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uctExportPatternEditor
        '
        resources.ApplyResources(Me.uctExportPatternEditor, "uctExportPatternEditor")
        Me.uctExportPatternEditor.Name = "uctExportPatternEditor"
        '
        'chConditionType
        '
        resources.ApplyResources(Me.chConditionType, "chConditionType")
        '
        'chConditionValue
        '
        resources.ApplyResources(Me.chConditionValue, "chConditionValue")
        '
        'chConditionNegate
        '
        resources.ApplyResources(Me.chConditionNegate, "chConditionNegate")
        '
        'lblMatchingPatterns
        '
        resources.ApplyResources(Me.lblMatchingPatterns, "lblMatchingPatterns")
        Me.lblMatchingPatterns.Name = "lblMatchingPatterns"
        '
        'cmbMatchingPatterns
        '
        Me.tlpTestPattern.SetColumnSpan(Me.cmbMatchingPatterns, 2)
        resources.ApplyResources(Me.cmbMatchingPatterns, "cmbMatchingPatterns")
        Me.cmbMatchingPatterns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMatchingPatterns.FormattingEnabled = True
        Me.cmbMatchingPatterns.Name = "cmbMatchingPatterns"
        '
        'btnSearchPattern
        '
        resources.ApplyResources(Me.btnSearchPattern, "btnSearchPattern")
        Me.btnSearchPattern.Name = "btnSearchPattern"
        Me.btnSearchPattern.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'cmbNotMatchingPattern
        '
        Me.tlpTestPattern.SetColumnSpan(Me.cmbNotMatchingPattern, 2)
        resources.ApplyResources(Me.cmbNotMatchingPattern, "cmbNotMatchingPattern")
        Me.cmbNotMatchingPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNotMatchingPattern.FormattingEnabled = True
        Me.cmbNotMatchingPattern.Name = "cmbNotMatchingPattern"
        '
        'lvConditionResult
        '
        Me.lvConditionResult.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chResultCondition, Me.chResultValue, Me.chResultNegate, Me.chResult})
        Me.tlpTestPattern.SetColumnSpan(Me.lvConditionResult, 2)
        resources.ApplyResources(Me.lvConditionResult, "lvConditionResult")
        Me.lvConditionResult.FullRowSelect = True
        Me.lvConditionResult.HideSelection = False
        Me.lvConditionResult.MultiSelect = False
        Me.lvConditionResult.Name = "lvConditionResult"
        Me.lvConditionResult.UseCompatibleStateImageBehavior = False
        Me.lvConditionResult.View = System.Windows.Forms.View.Details
        '
        'chResultCondition
        '
        resources.ApplyResources(Me.chResultCondition, "chResultCondition")
        '
        'chResultValue
        '
        resources.ApplyResources(Me.chResultValue, "chResultValue")
        '
        'chResultNegate
        '
        resources.ApplyResources(Me.chResultNegate, "chResultNegate")
        '
        'chResult
        '
        resources.ApplyResources(Me.chResult, "chResult")
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'lvValues
        '
        Me.lvValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chValueName, Me.chValue, Me.chISO, Me.chLower, Me.chUpper, Me.chPrecision})
        Me.tlpTestPattern.SetColumnSpan(Me.lvValues, 2)
        resources.ApplyResources(Me.lvValues, "lvValues")
        Me.lvValues.FullRowSelect = True
        Me.lvValues.HideSelection = False
        Me.lvValues.MultiSelect = False
        Me.lvValues.Name = "lvValues"
        Me.lvValues.UseCompatibleStateImageBehavior = False
        Me.lvValues.View = System.Windows.Forms.View.Details
        '
        'chValueName
        '
        resources.ApplyResources(Me.chValueName, "chValueName")
        '
        'chValue
        '
        resources.ApplyResources(Me.chValue, "chValue")
        '
        'chISO
        '
        resources.ApplyResources(Me.chISO, "chISO")
        '
        'chLower
        '
        resources.ApplyResources(Me.chLower, "chLower")
        '
        'chUpper
        '
        resources.ApplyResources(Me.chUpper, "chUpper")
        '
        'chPrecision
        '
        resources.ApplyResources(Me.chPrecision, "chPrecision")
        '
        'btnUnlock
        '
        resources.ApplyResources(Me.btnUnlock, "btnUnlock")
        Me.btnUnlock.Name = "btnUnlock"
        Me.btnUnlock.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.tlpTestPattern)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'tlpTestPattern
        '
        resources.ApplyResources(Me.tlpTestPattern, "tlpTestPattern")
        Me.tlpTestPattern.Controls.Add(Me.Label1, 1, 1)
        Me.tlpTestPattern.Controls.Add(Me.txtDimensionType, 1, 2)
        Me.tlpTestPattern.Controls.Add(Me.lvValues, 1, 10)
        Me.tlpTestPattern.Controls.Add(Me.Label7, 1, 14)
        Me.tlpTestPattern.Controls.Add(Me.cmbNotMatchingPattern, 1, 13)
        Me.tlpTestPattern.Controls.Add(Me.Label2, 1, 3)
        Me.tlpTestPattern.Controls.Add(Me.Label8, 1, 12)
        Me.tlpTestPattern.Controls.Add(Me.Label9, 1, 9)
        Me.tlpTestPattern.Controls.Add(Me.txtDimensionText, 1, 4)
        Me.tlpTestPattern.Controls.Add(Me.btnSearchPattern, 1, 5)
        Me.tlpTestPattern.Controls.Add(Me.lblMatchingPatterns, 1, 7)
        Me.tlpTestPattern.Controls.Add(Me.cmbMatchingPatterns, 1, 8)
        Me.tlpTestPattern.Controls.Add(Me.lvConditionResult, 1, 15)
        Me.tlpTestPattern.Name = "tlpTestPattern"
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.GroupBox1, 2, 1)
        Me.tlpMain.Controls.Add(Me.btnUnlock, 1, 3)
        Me.tlpMain.Controls.Add(Me.GroupBox2, 1, 1)
        Me.tlpMain.Name = "tlpMain"
        '
        'frmTestPatternParser
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "frmTestPatternParser"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.tlpTestPattern.ResumeLayout(False)
        Me.tlpTestPattern.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDimensionType As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDimensionText As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chConditionType As System.Windows.Forms.ColumnHeader
    Friend WithEvents chConditionValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents chConditionNegate As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblMatchingPatterns As System.Windows.Forms.Label
    Friend WithEvents cmbMatchingPatterns As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearchPattern As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbNotMatchingPattern As System.Windows.Forms.ComboBox
    Friend WithEvents lvConditionResult As System.Windows.Forms.ListView
    Friend WithEvents chResultCondition As System.Windows.Forms.ColumnHeader
    Friend WithEvents chResultValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents chResultNegate As System.Windows.Forms.ColumnHeader
    Friend WithEvents chResult As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lvValues As System.Windows.Forms.ListView
    Friend WithEvents chValueName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents chISO As System.Windows.Forms.ColumnHeader
    Friend WithEvents chLower As System.Windows.Forms.ColumnHeader
    Friend WithEvents chUpper As System.Windows.Forms.ColumnHeader
    Friend WithEvents chPrecision As System.Windows.Forms.ColumnHeader
    Friend WithEvents uctExportPatternEditor As Talratra.Testplan.uctExportPatternEditor
    Friend WithEvents btnUnlock As System.Windows.Forms.Button
    Friend WithEvents tlpTestPattern As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
End Class
