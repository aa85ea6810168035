' A modal export-options dialog that collects the target file, file type, Excel template, PDF,
' author, prefix, testplan type and tolerance choices. The constructor restores saved window
' placement. Init then fills the lists from an ExportOptionsSettings object, hides rows that do
' not apply and shrinks the form to match. Change handlers keep the target path, the template
' field and the Export button consistent with each other. The caller reads the ExportOptions
' property after an OK result. IsLoading stays True until Load, which holds off height locking and
' placement saving until then.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.Units
Imports JALNENOR = Talratra.Testplan.Common.JALNENOR
Namespace Talratra.Testplan.Common.Export
Public Class frmExportOptions
    ''' <summary>
    ''' Form height fixed at the end of Init, after unused rows are removed; the Resize handler
    ''' snaps back to it, so the user can only change the width.
    ''' </summary>
    Private mHeight As Integer
    ''' <summary>
    ''' Prefix currently built into the target file name; GetFileName strips this old value before
    ''' it applies a new one.
    ''' </summary>
    Private mPrefix As String
    Private mCommonToleranceSettingsHandler As CommonTolerances.SettingsHandler
    Private mExportPath As String
    Private mExcelTemplatePath As String
    Private mExcelTemplateFile As String
    Private mExportHeader As Boolean
    ''' <summary>
    ''' Index of the "custom" entry, which Init appends after all tolerance classes; selecting it
    ''' switches ExportOptions to the three custom tolerance controls.
    ''' </summary>
    Private mCustomToleranceIndex As Integer
    ''' <summary>
    ''' True from construction until the Load event; guards the Resize, LocationChanged and
    ''' SizeChanged handlers.
    ''' </summary>
    Private IsLoading As Boolean
    Private mFormSettingsHandler As Forms.SettingsHandler
    Private Const FORM_NAME As String = "Testplan.ExportOptions"


    ''' <summary>
    ''' The fixed height is applied only when a settings handler exists and overrides the restored
    ''' height; for example, a ScaleFactor of 1.5 gives 825.
    ''' </summary>
    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)

        IsLoading = True

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = My.Resources.frmExport_Title
        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
            Height = 550 * ResolutionHelper.ScaleFactor
        End If
    End Sub

    Public Sub Init(ByVal FormSettings As ExportOptionsSettings, ByVal ApplicationSettingsHandler As ISettingsHandler)
        mExportPath = FormSettings.DefaultExportPath
        mExcelTemplateFile = FormSettings.DefaultExcelTemplateFile
        mExportHeader = FormSettings.DefaultExportHeader
        ' The template folder is derived from the default template so the template picker can open
        ' there.
        If mExcelTemplateFile <> "" Then
            mExcelTemplatePath = IO.Path.GetDirectoryName(mExcelTemplateFile)
        End If

        ' A missing or vanished export folder falls back to the user's Documents folder.
        If mExportPath = "" OrElse Not IO.Directory.Exists(mExportPath) Then
            mExportPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End If

        cmbTestplanTypes.Items.Clear()
        cmbTestplanTypes.Items.AddRange(FormSettings.TestplanTypes.ToArray)
        ' The default testplan type is used only if it is in the offered list; otherwise the first
        ' entry is selected, and none if the list is empty.
        If FormSettings.DefaultTestplanType IsNot Nothing AndAlso FormSettings.TestplanTypes.Contains(FormSettings.DefaultTestplanType) Then
            cmbTestplanTypes.SelectedItem = FormSettings.DefaultTestplanType
        Else
            If cmbTestplanTypes.Items.Count > 0 Then
                cmbTestplanTypes.SelectedIndex = 0
            End If
        End If

        mCommonToleranceSettingsHandler = ApplicationSettingsHandler.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler")
        cmbCommonTolerances.Items.AddRange(mCommonToleranceSettingsHandler.CommonToleranceClasses.ToArray)
        ' Items.Add returns the new index, so the custom entry always sits after every tolerance
        ' class.
        mCustomToleranceIndex = cmbCommonTolerances.Items.Add(My.Resources.Export_Custom)

        ' With no stored default, each tolerance starts as a 0..0 range in the first unit of its
        ' unit class.
        If FormSettings.DefaultToleranceAngle Is Nothing Then
            ctAngle.Init(0, 0, Unit.GetByUnitClass(EnumUnitClass.Angle).FirstOrDefault, Unit.GetByUnitClass(EnumUnitClass.Angle))
        Else
            ctAngle.Init(FormSettings.DefaultToleranceAngle.MinValue, FormSettings.DefaultToleranceAngle.MaxValue, FormSettings.DefaultToleranceAngle.Unit, Unit.GetByUnitClass(EnumUnitClass.Angle))
        End If
        If FormSettings.DefaultToleranceChamfer Is Nothing Then
            ctChamfer.Init(0, 0, Unit.GetByUnitClass(EnumUnitClass.Length).FirstOrDefault, Unit.GetByUnitClass(EnumUnitClass.Length))
        Else
            ctChamfer.Init(FormSettings.DefaultToleranceChamfer.MinValue, FormSettings.DefaultToleranceChamfer.MaxValue, FormSettings.DefaultToleranceChamfer.Unit, Unit.GetByUnitClass(EnumUnitClass.Length))
        End If
        If FormSettings.DefaultToleranceLength Is Nothing Then
            ctLength.Init(0, 0, Unit.GetByUnitClass(EnumUnitClass.Length).FirstOrDefault, Unit.GetByUnitClass(EnumUnitClass.Length))
        Else
            ctLength.Init(FormSettings.DefaultToleranceLength.MinValue, FormSettings.DefaultToleranceLength.MaxValue, FormSettings.DefaultToleranceLength.Unit, Unit.GetByUnitClass(EnumUnitClass.Length))
        End If


        cmbFileType.Items.AddRange(FormSettings.SupportedFileTypes.ToArray)
        Dim FileType = FormSettings.DefaultFileType
        ' An absent or unsupported default file type falls back to the first entry. Setting the
        ' selection here already fires cmbFileType_SelectedIndexChanged, and the template field is
        ' set again further down.
        If FormSettings.DefaultFileType Is Nothing OrElse Not FormSettings.SupportedFileTypes.Contains(FormSettings.DefaultFileType) Then
            cmbFileType.SelectedIndex = 0
            FileType = cmbFileType.SelectedItem
        Else
            cmbFileType.SelectedItem = FileType
        End If
        ' With only one file type there is nothing to choose, so the list is locked.
        If cmbFileType.Items.Count = 1 Then
            cmbFileType.Enabled = False
        End If

        ' Sums the heights of every row that gets hidden, so the group box and the form can shrink
        ' by exactly that amount.
        Dim DeltaHeight As Integer
        If FormSettings.EnableTestplanSelection = False Then
            DeltaHeight += HideRow(1, tlpMain)
        End If
        ' The two template rows are only useful when at least one Excel file type is offered.
        If FormSettings.SupportedFileTypes.Where(Function(t) t.ExportFileType = EnumExportFileType.Excel).Count = 0 Then
            DeltaHeight += HideRow(4, tlpFile)
            DeltaHeight += HideRow(5, tlpFile)
        End If
        If Not FormSettings.EnablePDFExport Then
            DeltaHeight += HideRow(6, tlpFile)
            DeltaHeight += HideRow(7, tlpFile)
        End If
        If FormSettings.EnableAuthorExport = False Then
            DeltaHeight += HideRow(8, tlpFile)
        End If


        ' For example, hiding three rows of 30 pixels shrinks both the group box and the form by
        ' 90.
        grpFileInfo.Height -= DeltaHeight
        Me.Size = New Size(Width, Size.Height - DeltaHeight)
        mHeight = Size.Height
        ' A default template is shown only if the file exists and its extension matches the chosen
        ' type. A .xlsm template with a .xlsx type leaves the field empty, which keeps Export
        ' disabled.
        Select Case FileType.Extension.ToUpperInvariant
            Case ".XLSX", ".XLSM"
                If Trim(FormSettings.DefaultExcelTemplateFile) <> "" AndAlso IO.File.Exists(FormSettings.DefaultExcelTemplateFile) Then
                    If IO.Path.GetExtension(FormSettings.DefaultExcelTemplateFile.ToUpperInvariant) = FileType.Extension.ToUpperInvariant Then
                        txtExcelTemplateFileName.Text = Trim(FormSettings.DefaultExcelTemplateFile)
                    End If
                End If
                chkHideWorksheet.Checked = FormSettings.DefaultHideWorksheet
            Case Else
                ' "n.a." is a non-empty placeholder for types that use no template.
                txtExcelTemplateFileName.Text = "n.a."
                chkHideWorksheet.Checked = False
        End Select

        mPrefix = FormSettings.DefaultPrefix
        txtPrefix.Text = mPrefix

        If mExportPath <> "" Then
            ' mPrefix already equals the default prefix, so an existing prefix on the stored name
            ' is stripped and added back once instead of twice. For example, prefix "TP_" and name
            ' "TP_Part" give the export folder plus "TP_Part" and the type's extension.
            txtTargetFileName.Text = GetFileName(FormSettings.TargetFileName, FileType.Extension, mPrefix)
        End If
        ' Checking this box fires chkAddTolerances_CheckedChanged, which selects the first
        ' tolerance class; the block below then replaces that choice with the stored one.
        chkAddTolerances.Checked = FormSettings.DefaultAddCommonTolerances
        chkCreatePDFTarget.Checked = FormSettings.DefaultExportPDF
        chkCreatePDFSource.Checked = FormSettings.DefaultExportPDFSource
        chkExportAuthorData.Checked = FormSettings.DefaultExportAuthorData

        If chkAddTolerances.Checked Then
            If FormSettings.DefaultCustomToleranceActive Then
                cmbCommonTolerances.SelectedIndex = mCustomToleranceIndex
            Else
                Dim commonToleranceClassInfo As CommonTolerances.ClassInfo
                ' Classes are matched by Name; an unknown stored name falls back to the first
                ' entry.
                commonToleranceClassInfo = mCommonToleranceSettingsHandler.CommonToleranceClasses.Where(Function(c) c.Name = FormSettings.DefaultToleranceClass).FirstOrDefault
                If commonToleranceClassInfo Is Nothing Then
                    cmbCommonTolerances.SelectedIndex = 0
                Else
                    cmbCommonTolerances.SelectedItem = commonToleranceClassInfo
                End If

            End If

        End If
        EnableButton()
    End Sub

    ''' <summary>
    ''' Builds the full target path in mExportPath. First it removes the previous prefix held in
    ''' mPrefix, then it prepends Prefix and appends Extension. For example, mPrefix "A_", FileName
    ''' "A_X", Prefix "B_" and ".csv" give the export folder plus "B_X.csv". An empty name returns
    ''' "", which keeps Export disabled.
    ''' </summary>
    Private Function GetFileName(ByVal FileName As String, ByVal Extension As String, ByVal Prefix As String) As String
        Dim FullFileName As String


        Select Case FileName
            Case ""
                Return ""
            Case Else
                If mPrefix <> "" AndAlso FileName.StartsWith(mPrefix) Then
                    FileName = FileName.Substring(mPrefix.Length, FileName.Length - mPrefix.Length)
                End If
                If Prefix = "" Then
                    FullFileName = IO.Path.Combine(mExportPath, FileName & Extension)
                Else
                    FullFileName = IO.Path.Combine(mExportPath, Prefix & FileName & Extension)
                End If
                Return FullFileName
        End Select


    End Function


    ''' <summary>
    ''' Builds a new object from the current control states on each read. Custom tolerances are
    ''' filled only when the custom entry is selected; otherwise ToleranceClass takes the selected
    ''' item, which is Nothing when tolerances are switched off.
    ''' </summary>
    Public ReadOnly Property ExportOptions As ExportOptions
        Get
            Dim Options As New ExportOptions
            Options.ExportPath = mExportPath
            Options.FileType = cmbFileType.SelectedItem
            Options.TargetFileName = txtTargetFileName.Text
            Options.TemplateFileName = txtExcelTemplateFileName.Text
            Options.HideWorksheet = chkHideWorksheet.Checked
            Options.CreatePDF = chkCreatePDFTarget.Checked
            Options.CreatePDFSource = chkCreatePDFSource.Checked
            Options.ExportAuthorData = chkExportAuthorData.Checked
            Options.Prefix = txtPrefix.Text
            Options.TestplanType = cmbTestplanTypes.SelectedItem
            Options.ExportHeader = mExportHeader
            Options.AddCommonTolerances = chkAddTolerances.Checked
            If cmbCommonTolerances.SelectedIndex = mCustomToleranceIndex Then
                Options.UseCustomTolerance = True
                Options.CustomToleranceAngle = ctAngle.ToleranceInfo
                Options.CustomToleranceChamfer = ctChamfer.ToleranceInfo
                Options.CustomToleranceLength = ctLength.ToleranceInfo
            Else
                Options.ToleranceClass = cmbCommonTolerances.SelectedItem
            End If
            Return Options
        End Get
    End Property

    ''' <summary>
    ''' The chosen folder becomes the new export folder. The name is rebuilt with the prefix
    ''' currently typed, and a prefix the user typed into the name is stripped first. The extension
    ''' comes from the chosen file.
    ''' </summary>
    Private Sub btnSelectTargetFileName_Click(sender As Object, e As EventArgs) Handles btnSelectTargetFileName.Click
        Dim FileType As ExportFileType = cmbFileType.SelectedItem
        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.Filter = FileType.FileFilter

        SaveFileDialog.FileName = IO.Path.GetFileName(txtTargetFileName.Text)
        If mExportPath <> "" AndAlso IO.Directory.Exists(mExportPath) Then
            SaveFileDialog.InitialDirectory = mExportPath
        End If
        If SaveFileDialog.ShowDialog = DialogResult.OK Then
            Dim FileName = IO.Path.GetFileNameWithoutExtension(SaveFileDialog.FileName)
            mExportPath = IO.Path.GetDirectoryName(SaveFileDialog.FileName)
            txtTargetFileName.Text = GetFileName(FileName, IO.Path.GetExtension(SaveFileDialog.FileName), txtPrefix.Text)
        End If
        EnableButton()
    End Sub

    ''' <summary>
    ''' Only the browse folder is remembered. mExcelTemplateFile keeps its Init value, so a later
    ''' file-type change restores that default rather than this choice.
    ''' </summary>
    Private Sub btnSelectExcelTemplate_Click(sender As Object, e As EventArgs) Handles btnSelectExcelTemplate.Click
        Dim FileType As ExportFileType = cmbFileType.SelectedItem
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.Title = My.Resources.frmExport_SelectExcelTemplate
        OpenFileDialog.Filter = FileType.FileFilter
        If mExcelTemplatePath <> "" AndAlso IO.Directory.Exists(mExcelTemplatePath) Then
            OpenFileDialog.InitialDirectory = mExcelTemplatePath
        End If
        If OpenFileDialog.ShowDialog = DialogResult.OK Then
            Dim FileName = OpenFileDialog.FileName
            mExcelTemplatePath = IO.Path.GetDirectoryName(FileName)
            txtExcelTemplateFileName.Text = FileName
        End If
        EnableButton()
    End Sub

    ''' <summary>
    ''' Closing with OK lets the caller read ExportOptions.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' A type change clears the template field and restores the initial template only if its
    ''' extension matches. The target path then keeps its folder and name but takes the new
    ''' extension; for example, "C:\out\TP_Part.xlsx" switched to CSV becomes "C:\out\TP_Part.csv".
    ''' </summary>
    Private Sub cmbFileType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFileType.SelectedIndexChanged
        Dim FileType As ExportFileType = cmbFileType.SelectedItem
        Select Case FileType.Extension.ToUpperInvariant
            Case ".XLSX", ".XLSM"
                txtExcelTemplateFileName.Text = ""
                If mExcelTemplateFile <> "" AndAlso IO.Path.GetExtension(mExcelTemplateFile.ToUpperInvariant) = FileType.Extension.ToUpperInvariant Then
                    txtExcelTemplateFileName.Text = mExcelTemplateFile
                End If
                btnSelectExcelTemplate.Enabled = True
                chkHideWorksheet.Enabled = True
            Case Else
                txtExcelTemplateFileName.Text = "n.a."
                btnSelectExcelTemplate.Enabled = False
                chkHideWorksheet.Enabled = False
        End Select
        If txtTargetFileName.Text <> "" Then
            txtTargetFileName.Text = IO.Path.Combine(IO.Path.GetDirectoryName(txtTargetFileName.Text), IO.Path.GetFileNameWithoutExtension(txtTargetFileName.Text) & FileType.Extension)
        End If
        EnableButton()
    End Sub

    ''' <summary>
    ''' Export needs a target path. The Excel types also need template text, and other types need
    ''' nothing more.
    ''' </summary>
    Private Sub EnableButton()
        Dim FileType As ExportFileType = cmbFileType.SelectedItem
        btnExport.Enabled = txtTargetFileName.Text <> ""
        Select Case FileType.Extension.ToUpperInvariant
            Case ".CSV"
            Case ".XLSX", ".XLSM"
                btnExport.Enabled = btnExport.Enabled And txtExcelTemplateFileName.Text <> ""
        End Select
    End Sub

    ''' <summary>
    ''' Clearing the selection when unchecked also fires cmbCommonTolerances_SelectedIndexChanged.
    ''' The index -1 differs from the custom index, so the custom controls are disabled as well.
    ''' </summary>
    Private Sub chkAddTolerances_CheckedChanged(sender As Object, e As EventArgs) Handles chkAddTolerances.CheckedChanged
        If chkAddTolerances.Checked Then
            cmbCommonTolerances.Enabled = True
            If cmbCommonTolerances.SelectedItem Is Nothing Then
                cmbCommonTolerances.SelectedIndex = 0
            End If
        Else
            cmbCommonTolerances.Enabled = False
            cmbCommonTolerances.SelectedItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Ends the loading phase; from now on the height is locked and placement changes are saved.
    ''' </summary>
    Private Sub frmExportOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IsLoading = False
    End Sub

    ''' <summary>
    ''' Keeps the height from Init so the hidden rows stay collapsed.
    ''' </summary>
    Private Sub frmExportOptions_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If IsLoading = False Then
            Me.Size = New Size(Width, mHeight)
        End If
    End Sub

    ''' <summary>
    ''' The name is rebuilt before mPrefix is updated because GetFileName strips the old prefix
    ''' stored there. For example, old "A_" and new "B_" turn "A_X.csv" into "B_X.csv" in the export
    ''' folder. An empty target stays empty.
    ''' </summary>
    Private Sub txtPrefix_TextChanged(sender As Object, e As EventArgs) Handles txtPrefix.TextChanged
        txtTargetFileName.Text = GetFileName(IO.Path.GetFileNameWithoutExtension(txtTargetFileName.Text), IO.Path.GetExtension(txtTargetFileName.Text), txtPrefix.Text)
        mPrefix = txtPrefix.Text
    End Sub

    ''' <summary>
    ''' Collapses a layout row to zero height and hides the control in each of its cells. It returns
    ''' the row's former height so Init can shrink the form by it.
    ''' </summary>
    Private Function HideRow(ByVal RowIndex As Integer, ByVal TableLayoutPanel As TableLayoutPanel) As Integer
        Dim rs As RowStyle = TableLayoutPanel.RowStyles.Item(RowIndex)
        Dim Height As Integer = rs.Height
        rs.Height = 0
        For ctr As Integer = 0 To TableLayoutPanel.ColumnCount - 1
            HideControl(ctr, RowIndex, TableLayoutPanel)
        Next
        Return Height
    End Function

    Private Sub HideControl(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer, ByVal TableLayoutPanel As TableLayoutPanel)
        Dim Ctrl As Control = TableLayoutPanel.GetControlFromPosition(ColumnIndex, RowIndex)
        If Ctrl IsNot Nothing Then
            Ctrl.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The three custom tolerance editors are editable only while the custom entry is selected.
    ''' </summary>
    Private Sub cmbCommonTolerances_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCommonTolerances.SelectedIndexChanged
        If cmbCommonTolerances.SelectedIndex = mCustomToleranceIndex Then
            ctAngle.Enabled = True
            ctChamfer.Enabled = True
            ctLength.Enabled = True
        Else
            ctAngle.Enabled = False
            ctChamfer.Enabled = False
            ctLength.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' While IsLoading is True, moves made during the constructor's restore are not written back.
    ''' </summary>
    Private Sub frmExportOptions_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    ''' <summary>
    ''' Like the location handler, this saves only after loading, so the layout changes made by Init
    ''' are not persisted as user choices.
    ''' </summary>
    Private Sub frmExportOptions_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not IsLoading AndAlso mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub
End Class
End Namespace
