' Manages two sets of export settings. The column layout and the value-to-column mappings live in
' a shared file under CommonSettingsPath. Export options, the defaults offered in the export
' dialog, live in a file under ApplicationDataPath. The constructor loads both; when the shared
' file is missing, a default file beside the executing assembly is copied there first. Mappings
' are resolved against ExportTypeInfo.TypeList and the columns loaded just before them, so columns
' must be loaded first. Save and SaveExportOptions write the current state back as XML, and
' ReloadSettings and UpdateCommonSettingsPath reread the shared file.
Imports System.IO

Namespace Talratra.Testplan.Common.Export
Public Class SettingsHandler
    Implements ICustomSettingsHandler

    ''' <summary>
    ''' Name this handler reports through ICustomSettingsHandler.
    ''' </summary>
    Public Const SETTINGSHANDLER_NAME As String = "ExportSettingsHandler"
    ''' <summary>
    ''' File name of the shared settings inside CommonSettingsPath.
    ''' </summary>
    Private Const EXPORTSETTINGS_FILENAME = "Export.settings"
    ''' <summary>
    ''' File name of the default settings shipped beside the executing assembly. It is copied when
    ''' no shared file exists.
    ''' </summary>
    Private Const DEFAULT_EXPORTSETTINGS_FILENAME = "Export.Settings.xml"

    ''' <summary>
    ''' Built by InitColumns. If no shared settings file can be found or copied during construction,
    ''' this stays Nothing.
    ''' </summary>
    Private mColumns As List(Of ColumnInfo)
    ''' <summary>
    ''' Each entry ties an ExportValueBase to an optional column. GetMappingByValue adds entries on
    ''' demand, and Save writes them all.
    ''' </summary>
    Private mMappings As List(Of MappingInfo)
    Private Const EXPORTOPTIONS_FILENAME As String = "Export.options"
    Private mExportOptionsSettings As ExportOptionsSettings

    ''' <summary>
    ''' Both paths are set before the init calls because each init combines them with its file name.
    ''' Shared settings load before the per-user options.
    ''' </summary>
    Public Sub New(CommonSettingsPath As String, ApplicationDataPath As String, CustomExportOptions As CustomExportOptions)
        Me.CommonSettingsPath = CommonSettingsPath
        Me.ApplicationDataPath = ApplicationDataPath
        InitExportSettings()
        InitExportOptions(CustomExportOptions)
    End Sub

    Public Property CommonSettingsPath As String
    Public Property ApplicationDataPath As String

    Public ReadOnly Property Columns As List(Of ColumnInfo)
        Get
            Return mColumns
        End Get
    End Property

    Public ReadOnly Property Mappings As List(Of MappingInfo)
        Get
            Return mMappings
        End Get
    End Property

    Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
        Get
            Return SETTINGSHANDLER_NAME
        End Get
    End Property

    Public ReadOnly Property ExportOptions As ExportOptionsSettings
        Get
            Return mExportOptionsSettings
        End Get
    End Property

    ''' <summary>
    ''' The PDF flag and the supported file types always come from CustomExportOptions and are never
    ''' overridden from the file. The file only fills the Default* values, each only when its column
    ''' is not null, so a missing column keeps whatever ExportOptionsSettings starts with.
    ''' </summary>
    Private Sub InitExportOptions(CustomExportOptions As CustomExportOptions)
        mExportOptionsSettings = New ExportOptionsSettings()
        mExportOptionsSettings.EnablePDFExport = CustomExportOptions.EnablePDFExport
        mExportOptionsSettings.SupportedFileTypes.AddRange(CustomExportOptions.SupportedFileTypes)
        Dim FileName = Path.Combine(ApplicationDataPath, EXPORTOPTIONS_FILENAME)

        If File.Exists(FileName) Then
            Dim Settings = New ExportOptionsStore()
            Settings.ReadXml(FileName)

            ' An empty store returns early, after the caller-supplied parts are already set. In
            ' that case the default tolerance infos are left as ExportOptionsSettings creates
            ' them.
            If Settings.Settings.Rows.Count = 0 Then
                Return
            End If

            ' Only the first row is read. SaveExportOptions always writes exactly one row.
            Dim Row = CType(Settings.Settings.Rows(0), ExportOptionsStore.SettingsRow)

            If Not Row.IsAddCommonTolerancesNull Then
                mExportOptionsSettings.DefaultAddCommonTolerances = Row.AddCommonTolerances
            End If
            If Not Row.IsExcelTemplateNameNull Then
                mExportOptionsSettings.DefaultExcelTemplateFile = Row.ExcelTemplateName
            End If
            If Not Row.IsExportPathNull Then
                mExportOptionsSettings.DefaultExportPath = Row.ExportPath
            End If
            If Not Row.IsExportPDFNull Then
                mExportOptionsSettings.DefaultExportPDF = Row.ExportPDF
            End If
            If Not Row.IsExportPDFSourceNull Then
                mExportOptionsSettings.DefaultExportPDFSource = Row.ExportPDFSource
            End If
            If Not Row.IsExportAuthorDataNull Then
                mExportOptionsSettings.DefaultExportAuthorData = Row.ExportAuthorData
            End If
            If Not Row.IsFileTypeNull Then
                ' The stored extension is matched without regard to case, so "XLSX" selects the
                ' type whose extension is "xlsx". An unknown extension leaves DefaultFileType as
                ' Nothing.
                mExportOptionsSettings.DefaultFileType = ExportFileType.FileTypes.
                    FirstOrDefault(Function(t) String.Equals(t.Extension, Row.FileType, StringComparison.OrdinalIgnoreCase))
            End If
            If Not Row.IsExcelHideWorksheetNull Then
                mExportOptionsSettings.DefaultHideWorksheet = Row.ExcelHideWorksheet
            End If
            If Not Row.IsPrefixNull Then
                mExportOptionsSettings.DefaultPrefix = Row.Prefix
            End If
            If Not Row.IsSelectedToleranceNull Then
                mExportOptionsSettings.DefaultToleranceClass = Row.SelectedTolerance
            End If
            If Not Row.IsUseCustomToleranceNull Then
                mExportOptionsSettings.DefaultCustomToleranceActive = Row.UseCustomTolerance
            End If
            ' Each tolerance info is created fresh whenever a row exists, so its min and max keep
            ' CustomToleranceInfo's defaults when their columns are null.
            mExportOptionsSettings.DefaultToleranceAngle = New CustomToleranceInfo()

            If Not Row.IsCustomAngle_MinValueNull Then
                mExportOptionsSettings.DefaultToleranceAngle.MinValue = Row.CustomAngle_MinValue
            End If
            If Not Row.IsCustomAngle_MaxValueNull Then
                mExportOptionsSettings.DefaultToleranceAngle.MaxValue = Row.CustomAngle_MaxValue
            End If
            If Not Row.IsCustomAngle_UnitNull Then
                mExportOptionsSettings.DefaultToleranceAngle.Unit = Talratra.Testplan.Common.Units.Unit.GetByUnit(Row.CustomAngle_Unit)
            End If
            ' When no unit was stored, or the lookup gave Nothing, the first unit of the Angle
            ' class is used. This keeps Unit set for SaveExportOptions, which reads Unit.Unit.
            If mExportOptionsSettings.DefaultToleranceAngle.Unit Is Nothing Then
                mExportOptionsSettings.DefaultToleranceAngle.Unit = Talratra.Testplan.Common.Units.Unit.GetByUnitClass(Talratra.Testplan.Common.Units.EnumUnitClass.Angle).FirstOrDefault()
            End If

            mExportOptionsSettings.DefaultToleranceLength = New CustomToleranceInfo()

            If Not Row.IsCustomLength_MinValueNull Then
                mExportOptionsSettings.DefaultToleranceLength.MinValue = Row.CustomLength_MinValue
            End If
            If Not Row.IsCustomLength_MaxValueNull Then
                mExportOptionsSettings.DefaultToleranceLength.MaxValue = Row.CustomLength_MaxValue
            End If
            If Not Row.IsCustomLength_UnitNull Then
                mExportOptionsSettings.DefaultToleranceLength.Unit = Talratra.Testplan.Common.Units.Unit.GetByUnit(Row.CustomLength_Unit)
            End If
            If mExportOptionsSettings.DefaultToleranceLength.Unit Is Nothing Then
                mExportOptionsSettings.DefaultToleranceLength.Unit = Talratra.Testplan.Common.Units.Unit.GetByUnitClass(Talratra.Testplan.Common.Units.EnumUnitClass.Length).FirstOrDefault()
            End If

            mExportOptionsSettings.DefaultToleranceChamfer = New CustomToleranceInfo()

            If Not Row.IsCustomChamfer_MinValueNull Then
                mExportOptionsSettings.DefaultToleranceChamfer.MinValue = Row.CustomChamfer_MinValue
            End If
            If Not Row.IsCustomChamfer_MaxValueNull Then
                mExportOptionsSettings.DefaultToleranceChamfer.MaxValue = Row.CustomChamfer_MaxValue
            End If
            If Not Row.IsCustomChamfer_UnitNull Then
                mExportOptionsSettings.DefaultToleranceChamfer.Unit = Talratra.Testplan.Common.Units.Unit.GetByUnit(Row.CustomChamfer_Unit)
            End If
            If mExportOptionsSettings.DefaultToleranceChamfer.Unit Is Nothing Then
                ' Chamfer tolerances fall back to a unit of the Length class, the same as length
                ' tolerances.
                mExportOptionsSettings.DefaultToleranceChamfer.Unit = Talratra.Testplan.Common.Units.Unit.GetByUnitClass(Talratra.Testplan.Common.Units.EnumUnitClass.Length).FirstOrDefault()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the default file if the shared one is missing. The second existence check covers the
    ''' case where no default file was found either, in which case columns and mappings are left
    ''' untouched.
    ''' </summary>
    Private Sub InitExportSettings()
        Dim FileName = Path.Combine(CommonSettingsPath, EXPORTSETTINGS_FILENAME)
        If Not File.Exists(FileName) Then
            CopyDefaultSettings(FileName)
        End If

        If File.Exists(FileName) Then
            Dim Settings As New ExportSettings
            Settings.ReadXml(FileName)
            InitColumns(Settings)
            InitMappings(Settings)
        End If
    End Sub

    ''' <summary>
    ''' Creates the target directory first so that File.Copy has somewhere to write. If the default
    ''' file is absent, nothing is copied. The caller only calls this when the target does not
    ''' exist, so the copy needs no overwrite.
    ''' </summary>
    Private Sub CopyDefaultSettings(TargetFileName As String)
        Dim DefaultSettingsPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        DefaultSettingsPath = Path.Combine(DefaultSettingsPath, DEFAULT_EXPORTSETTINGS_FILENAME)

        Dim TargetDirectory = Path.GetDirectoryName(TargetFileName)
        If Not Directory.Exists(TargetDirectory) Then
            Directory.CreateDirectory(TargetDirectory)
        End If

        If File.Exists(DefaultSettingsPath) Then
            File.Copy(DefaultSettingsPath, TargetFileName)
        End If
    End Sub

    Private Sub InitColumns(Settings As ExportSettings)
        mColumns = New List(Of ColumnInfo)
        Dim Column As ColumnInfo

        For Each Row In Settings.Columns
            ' Rows lacking an ID, a Name or a Position are skipped silently.
            If Not Row.IsIDNull AndAlso Not Row.IsNameNull AndAlso Not Row.IsPositionNull Then
                Column = New ColumnInfo(Row.ID)
                Column.Name = Row.Name
                Column.Position = Row.Position
                mColumns.Add(Column)
            End If
        Next
    End Sub

    Private Sub InitMappings(Settings As ExportSettings)
        mMappings = New List(Of MappingInfo)
        Dim Mapping As MappingInfo
        Dim Value As ExportValueBase
        Dim TypeInfo As ExportTypeInfo
        Dim Column As ColumnInfo
        For Each Row In Settings.Mappings
            ' Column is reset on every row, so a mapping whose ColumnID is null, or names a column
            ' that was not loaded, ends up with no column.
            Column = Nothing
            If Not Row.IsValueIDNull AndAlso
               Not Row.IsTestStepTypeNull AndAlso
               Not Row.IsTypeIDNull Then

                ' The type is matched on both TestStepType and TypeID. Rows whose type or value ID
                ' no longer exists are dropped, so they disappear at the next Save.
                TypeInfo = ExportTypeInfo.TypeList.FirstOrDefault(Function(t) t.TestStepType = Row.TestStepType AndAlso t.ID = Row.TypeID)
                If Not TypeInfo Is Nothing Then
                    Value = TypeInfo.Values.FirstOrDefault(Function(v) v.ID = Row.ValueID)
                    If Not Value Is Nothing Then
                        If Not Row.IsColumnIDNull Then
                            Column = mColumns.Where(Function(c) c.ID = Row.ColumnID).FirstOrDefault()
                        End If
                        Mapping = New MappingInfo(Value)
                        Mapping.Column = Column
                        mMappings.Add(Mapping)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a fresh store with a single row and writes it, replacing the earlier file content.
    ''' Does nothing if the options were never initialised.
    ''' </summary>
    Public Sub SaveExportOptions()
        If Not mExportOptionsSettings Is Nothing Then
            Dim Settings As ExportOptionsStore
            Dim Row As ExportOptionsStore.SettingsRow
            Dim FileName = Path.Combine(ApplicationDataPath, EXPORTOPTIONS_FILENAME)

            Settings = New ExportOptionsStore()
            Row = Settings.Settings.NewSettingsRow

            Row.AddCommonTolerances = mExportOptionsSettings.DefaultAddCommonTolerances
            Row.ExcelTemplateName = mExportOptionsSettings.DefaultExcelTemplateFile
            Row.ExportPath = mExportOptionsSettings.DefaultExportPath
            Row.ExportPDF = mExportOptionsSettings.DefaultExportPDF
            Row.ExportPDFSource = mExportOptionsSettings.DefaultExportPDFSource
            ' No file type is chosen yet when the first export is cancelled.
            If mExportOptionsSettings.DefaultFileType IsNot Nothing Then Row.FileType = mExportOptionsSettings.DefaultFileType.Extension
            Row.ExcelHideWorksheet = mExportOptionsSettings.DefaultHideWorksheet
            Row.ExportAuthorData = mExportOptionsSettings.DefaultExportAuthorData
            Row.Prefix = mExportOptionsSettings.DefaultPrefix
            Row.SelectedTolerance = mExportOptionsSettings.DefaultToleranceClass
            Row.UseCustomTolerance = mExportOptionsSettings.DefaultCustomToleranceActive

            If Not mExportOptionsSettings.DefaultToleranceAngle Is Nothing Then
                Row.CustomAngle_MinValue = mExportOptionsSettings.DefaultToleranceAngle.MinValue
                Row.CustomAngle_MaxValue = mExportOptionsSettings.DefaultToleranceAngle.MaxValue
                ' The unit's key is stored and read back later through Unit.GetByUnit.
                Row.CustomAngle_Unit = mExportOptionsSettings.DefaultToleranceAngle.Unit.Unit
            End If
            If Not mExportOptionsSettings.DefaultToleranceChamfer Is Nothing Then
                Row.CustomChamfer_MinValue = mExportOptionsSettings.DefaultToleranceChamfer.MinValue
                Row.CustomChamfer_MaxValue = mExportOptionsSettings.DefaultToleranceChamfer.MaxValue
                Row.CustomChamfer_Unit = mExportOptionsSettings.DefaultToleranceChamfer.Unit.Unit
            End If
            If Not mExportOptionsSettings.DefaultToleranceLength Is Nothing Then
                Row.CustomLength_MinValue = mExportOptionsSettings.DefaultToleranceLength.MinValue
                Row.CustomLength_MaxValue = mExportOptionsSettings.DefaultToleranceLength.MaxValue
                Row.CustomLength_Unit = mExportOptionsSettings.DefaultToleranceLength.Unit.Unit
            End If

            Settings.Settings.AddSettingsRow(Row)
            Settings.WriteXml(FileName)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the shared file from the current lists. Each mapping stores its value ID, TypeInfo
    ''' ID and TestStepType, the same three keys InitMappings uses to find it again, so a saved file
    ''' loads back the same mappings.
    ''' </summary>
    Public Sub Save()
        Dim FileName = Path.Combine(CommonSettingsPath, EXPORTSETTINGS_FILENAME)
        Dim Settings As New ExportSettings
        Dim Row As ExportSettings.ColumnsRow
        Dim MappingRow As ExportSettings.MappingsRow
        For Each Column In mColumns
            Row = Settings.Columns.NewColumnsRow()
            Row.ID = Column.ID
            Row.Name = Column.Name
            Row.Position = Column.Position
            Settings.Columns.AddColumnsRow(Row)
        Next

        For Each Mapping In mMappings
            MappingRow = Settings.Mappings.NewMappingsRow()
            MappingRow.ValueID = Mapping.Value.ID
            MappingRow.TypeID = Mapping.Value.TypeInfo.ID
            MappingRow.TestStepType = Mapping.Value.TypeInfo.TestStepType
            If Not Mapping.Column Is Nothing Then
                MappingRow.ColumnID = Mapping.Column.ID
            End If
            Settings.Mappings.AddMappingsRow(MappingRow)
        Next

        Settings.WriteXml(FileName)
    End Sub

    Public Function GetMappingByValue(Value As ExportValueBase) As MappingInfo
        ' Value IDs are compared together with the same TypeInfo instance (reference equality). A
        ' missing mapping is created without a column and added to the list, so a later Save
        ' persists it.
        Dim Mapping = mMappings.Where(Function(m) m.Value.ID = Value.ID AndAlso m.Value.TypeInfo Is Value.TypeInfo).FirstOrDefault()
        If Mapping Is Nothing Then
            Mapping = New MappingInfo(Value)
            mMappings.Add(Mapping)
        End If
        Return Mapping
    End Function

    ''' <summary>
    ''' Both lists are cleared before rereading so nothing from the previous file survives. If no
    ''' file is available, they stay empty. Export options are not reloaded.
    ''' </summary>
    Public Sub ReloadSettings()
        mColumns = New List(Of ColumnInfo)
        mMappings = New List(Of MappingInfo)
        InitExportSettings()
    End Sub

    Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath

        ' The old file name must be built before CommonSettingsPath changes.
        Dim OldFileName As String = Path.Combine(CommonSettingsPath, EXPORTSETTINGS_FILENAME)
        CommonSettingsPath = NewSettingsPath
        Dim NewFileName As String = Path.Combine(CommonSettingsPath, EXPORTSETTINGS_FILENAME)

        ' Copies only when the new location has no file yet, so settings already there take
        ' precedence. A failed copy is ignored, and the reload then falls back to copying the
        ' default file.
        If File.Exists(OldFileName) AndAlso Not File.Exists(NewFileName) Then
            Try
                File.Copy(OldFileName, NewFileName)
            Catch ex As Exception
                'Do nothing, we can fallback to the default mapping file
            End Try
        End If

        ReloadSettings()
    End Sub

End Class
End Namespace
