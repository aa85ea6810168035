' Builds and holds the add-in's single settings object. The private constructor creates the
' settings folders and sets up the common settings handler first. It then creates the specialised
' handlers that work on the shared common settings path and registers each one for lookup by name.
' It loads three XML settings files (application mappings, testplan wizard languages and dimension
' sets, export properties) into in-memory caches. Many stored options are exposed as properties
' that read and write straight through the common handler. GetHandler is the only way to get the
' instance, and UpdateCommonSettingsPath moves everything to a new shared folder.
Imports System.IO
Imports System.Reflection

Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Tables
Imports Talratra.Testplan.Common.TestplanTypes
Imports Talratra.Testplan.Common.Project
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Export.JALNENOR
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.Properties
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.Settings
Imports Talratra.Testplan.Common.Calculations

Public Class SettingsHandler
    Implements ISettingsHandler

    ''' <summary>
    ''' The one instance for the process. The constructor is private, so GetHandler creates this on
    ''' its first call and returns it from then on.
    ''' </summary>
    Private Shared mSettingsHandler As SettingsHandler

    ''' <summary>
    ''' Every handler created in the constructor is added here, so GetCustomSettingsHandlerByName
    ''' can find it. The order of adding is the search order when names match.
    ''' </summary>
    Private mCustomSettingsHandlerList As New List(Of ICustomSettingsHandler)
    ''' <summary>
    ''' Typed references to the same handler objects held in mCustomSettingsHandlerList. The
    ''' constructor and UpdateCommonSettingsPath use them to call members that only the concrete
    ''' handler types have.
    ''' </summary>
    Private mCommonToleranceSettings As CommonTolerances.SettingsHandler
    Private mTestplanTypeSettings As TestplanTypes.SettingsHandler
    Private mProjectParameterSettings As Common.Project.SettingsHandler
    Private mExportSettings As Export.SettingsHandler
    Private mJalnenorExportSettings As JALNENOR.SettingsHandler
    Private mFormSettings As Forms.SettingsHandler
    Private mPropertySettings As Properties.SettingsHandler
    Private mCommonSettingsHandler As Settings.SettingsHandler
    Private mTableSettingsHandler As Tables.SettingsHandler
    Private mCalculationSettings As Calculations.SettingsHandler

    Private mSettings As AddInSettings ' Enthält Settings für Mapping etc...

    ''' <summary>
    ''' Path of the licensing assembly next to the running assembly. It is set in the constructor
    ''' and only exposed through LicenseAssembly.
    ''' </summary>
    Private mLicenseAssembly As String
    ''' <summary>
    ''' Trial licence file in the per-user folder, passed to the licensing settings as TrialFile.
    ''' </summary>
    Private mTrialLicenseFile As String

    ''' <summary>
    ''' Filled by InitLicenseSettings from stored values. SaveLicenseSettings writes it back to the
    ''' same keys.
    ''' </summary>
    Private mLicenseSettings As New Norverio.Common.Settings

    ''' <summary>
    ''' Filled from Application.settings. Keys are trimmed and upper-cased with the invariant
    ''' culture, so lookups ignore case and surrounding spaces.
    ''' </summary>
    Private mElementTypeMappingCache As New Dictionary(Of String, String)
    Private mSurfaceTextureMappingCache As New Dictionary(Of String, String)
    Private mSurfaceTextureDirectionMappingCache As New Dictionary(Of String, String)
    Private mGeometricCharacteristicMappingCache As New Dictionary(Of String, String)
    ''' <summary>
    ''' Languages from the wizard settings file. InitDimensionSetCache reads this list, so it must
    ''' be filled before that call.
    ''' </summary>
    Private mWizardLanugages As New List(Of WizardLanguageInfo)
    ''' <summary>
    ''' Maps group ID to group. It is used while building mDimensionSetGroupList to skip repeated
    ''' IDs; the list keeps file order and is what callers receive.
    ''' </summary>
    Private mDimensionSetGroupCache As New Dictionary(Of Long, DimensionSetGroupInfo)
    Private mDimensionSetGroupList As New List(Of DimensionSetGroupInfo)
    ''' <summary>
    ''' Built from ExportProperties.settings and written back to it by SaveExportPropertySettings.
    ''' </summary>
    Private mExportPropertyList As New List(Of ExportPropertyInfo)
    ''' <summary>
    ''' Per-user folder below the user's application data folder. It is passed to the common and
    ''' form settings handlers and holds the trial file. It is also the fallback for the shared
    ''' settings path.
    ''' </summary>
    Private mApplicationDataPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Talratra\Talratra.Testplan.Inventor")
    ''' <summary>
    ''' Shared folder for the XML settings files and most handlers. It is read from the stored
    ''' custom value in the constructor.
    ''' </summary>
    Private mCommonSettingsPath As String = ""

    ''' <summary>
    ''' Order matters here. The common handler must exist and be initialised before any setting is
    ''' read, the project parameter handler must exist before the JALNENOR handler, and the old
    ''' options must be migrated before the default stamp type reads them.
    ''' </summary>
    Private Sub New()
        ' Folder of the running assembly. The shipped default settings files are taken from here.
        Dim CurrentPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        If (Not Directory.Exists(mApplicationDataPath)) Then Directory.CreateDirectory(mApplicationDataPath)

        mCommonSettingsHandler = New Settings.SettingsHandler(mApplicationDataPath)
        mCustomSettingsHandlerList.Add(mCommonSettingsHandler)

        ' The shared path is itself stored as a custom value. When nothing is stored yet, it falls
        ' back to the per-user folder.
        mCommonSettingsPath = mCommonSettingsHandler.GetCustomStringValue("CommonSettingsPath", mApplicationDataPath)

        If (Not Directory.Exists(mCommonSettingsPath)) Then Directory.CreateDirectory(mCommonSettingsPath)

        ' Passes the shared folder and the shipped DefaultCommonApplication.settings to the common
        ' handler. Every Common getter used later in the constructor runs after this call.
        mCommonSettingsHandler.InitCommonSettings(mCommonSettingsPath, Path.Combine(CurrentPath, "DefaultCommonApplication.settings"))


        ' Pushes the stored chamfer pattern to the static export pattern at startup. From then on
        ' the ExportChamferPattern setter keeps it in step.
        TestStep.ChamferPatternExport.Pattern = ExportChamferPattern

        mLicenseAssembly = Path.Combine(CurrentPath, "Norverio.Common.dll")
        mTrialLicenseFile = Path.Combine(mApplicationDataPath, "tr.lic")
        ' Needs mCommonSettingsHandler for licence mode, server, port, timeout, licence file and
        ' trial code. It also needs mTrialLicenseFile, which is set just above.
        InitLicenseSettings()

        ' Form settings are tied to the per-user folder, not the shared one. For that reason
        ' UpdateCommonSettingsPath does not pass them a new path.
        mFormSettings = New Forms.SettingsHandler(mApplicationDataPath)
        mCustomSettingsHandlerList.Add(mFormSettings)

        mCommonToleranceSettings = New CommonTolerances.SettingsHandler(mCommonSettingsPath, CurrentPath)
        mCustomSettingsHandlerList.Add(mCommonToleranceSettings)

        mPropertySettings = New Properties.SettingsHandler(mCommonSettingsPath, CurrentPath)
        mCustomSettingsHandlerList.Add(mPropertySettings)

        ' Static hooks through which export values reach the property and calculation handlers.
        ' They must be set before any export value is used.
        ExportValueBase.PropertySettingsHandler = mPropertySettings

        mCalculationSettings = New Calculations.SettingsHandler(mCommonSettingsPath)
        mCustomSettingsHandlerList.Add(mCalculationSettings)

        ExportValueBase.CalculationSettingsHandler = mCalculationSettings

        mProjectParameterSettings = New Common.Project.SettingsHandler(mCommonSettingsPath)

        mCustomSettingsHandlerList.Add(mProjectParameterSettings)

        ' The two Support flags are set before ReloadSettings so the reload already applies them.
        ' The handler is registered only after it has been loaded.
        mTableSettingsHandler = New Tables.SettingsHandler(mCommonSettingsPath, CurrentPath, True)
        mTableSettingsHandler.SupportAdditionalRows = False
        mTableSettingsHandler.SupportValueLine2 = False
        mTableSettingsHandler.ReloadSettings()
        mCustomSettingsHandlerList.Add(mTableSettingsHandler)

        ' Turns on PDF export and adds every file type from ExportFileType.FileTypes before the
        ' export handler is built with these options.
        Dim ExportOptions As New Export.CustomExportOptions
        ExportOptions.EnablePDFExport = True
        ExportOptions.SupportedFileTypes.AddRange(ExportFileType.FileTypes)
        mExportSettings = New Export.SettingsHandler(mCommonSettingsPath, mApplicationDataPath, ExportOptions)
        mCustomSettingsHandlerList.Add(mExportSettings)

        ' The JALNENOR handler takes the project parameter handler, so that one must be created first.
        mJalnenorExportSettings = New JALNENOR.SettingsHandler(mCommonSettingsPath, mProjectParameterSettings)
        mCustomSettingsHandlerList.Add(mJalnenorExportSettings)

        'Convert from old options
        If (Not My.Settings.SettingsUpgraded) Then
            mCommonSettingsHandler.SetCustomStringValue("StampLayerName", My.Settings.LayerName)
            ' The colour is stored as an ARGB integer and turned back into a colour with
            ' Color.FromArgb when the default stamp type is built.
            mCommonSettingsHandler.SetCustomIntValue("StampColor", My.Settings.StampColor.ToArgb)
            mCommonSettingsHandler.SetCustomBoolValue("StampCreateArrow", My.Settings.CreateArrow)
            mCommonSettingsHandler.SetCustomBoolValue("StampFillArrow", My.Settings.FillArrow)
            mCommonSettingsHandler.SetCustomDblValue("StampFontSize", My.Settings.StampFontSize)
            mCommonSettingsHandler.SetCustomDblValue("StampFillArrowDistance", My.Settings.FillArrowDistance)
            mCommonSettingsHandler.SetCustomDblValue("StampRadius", My.Settings.StampRadius)
            mCommonSettingsHandler.SetCustomDblValue("StampOffsetX", My.Settings.OffsetX)
            mCommonSettingsHandler.SetCustomDblValue("StampOffsetY", My.Settings.OffsetY)

            My.Settings.SettingsUpgraded = True
            My.Settings.Save()
        End If

        ' Built from the migrated or stored stamp values, each with a fallback (for example font
        ' size 0.28 and radius 0.35 when nothing is stored). It is handed to the testplan type
        ' handler as its default type.
        Dim DefaultStampType As New TestplanType
        DefaultStampType.DisplayName = My.Resources.TestplanType_Default
        DefaultStampType.Layer = mCommonSettingsHandler.GetCustomStringValue("StampLayerName", "")
        DefaultStampType.StampDefinition = New StampDefinition
        DefaultStampType.StampDefinition.Color = System.Drawing.Color.FromArgb(mCommonSettingsHandler.GetCustomIntValue("StampColor", modConstants.STAMP_DEFAULT_COLOR.ToArgb))
        DefaultStampType.StampDefinition.CreateArrow = mCommonSettingsHandler.GetCustomBoolValue("StampCreateArrow", True)
        DefaultStampType.StampDefinition.FillArrow = mCommonSettingsHandler.GetCustomBoolValue("StampFillArrow", True)
        DefaultStampType.StampDefinition.FontSize = mCommonSettingsHandler.GetCustomDblValue("StampFontSize", 0.28)
        DefaultStampType.StampDefinition.LineDistance = mCommonSettingsHandler.GetCustomDblValue("StampFillArrowDistance", 0.05)
        DefaultStampType.StampDefinition.OffsetX = mCommonSettingsHandler.GetCustomDblValue("StampOffsetX", 0.5)
        DefaultStampType.StampDefinition.OffsetY = mCommonSettingsHandler.GetCustomDblValue("StampOffsetY", 0.25)
        DefaultStampType.StampDefinition.Radius = mCommonSettingsHandler.GetCustomDblValue("StampRadius", 0.35)
        mTestplanTypeSettings = New TestplanTypes.SettingsHandler(mCommonSettingsPath, DefaultStampType)
        mCustomSettingsHandlerList.Add(mTestplanTypeSettings)

        ' These read files from CommonSettingsPath, so they run after the path is settled. The
        ' wizard settings fill the language list before dimension sets are built from it.
        InitApplicationSettings()
        InitExportProperties()
        InitTestplanWizardSettings()
    End Sub

    ''' <summary>
    ''' Loads the mapping tables from Application.settings in the shared folder. If that file is
    ''' missing, the shipped Settings.xml is first copied there, which gives the user an editable
    ''' copy.
    ''' </summary>
    Private Sub InitApplicationSettings()
        Dim SettingsFile As String = Path.Combine(CommonSettingsPath, "Application.settings")

        If (Not File.Exists(SettingsFile)) Then
            Dim DefaultSettingsFile As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            DefaultSettingsFile = Path.Combine(DefaultSettingsFile, "Settings.xml")

            If (File.Exists(DefaultSettingsFile)) Then
                ' File.Copy does not overwrite, but this branch is only reached when the target
                ' does not exist.
                File.Copy(DefaultSettingsFile, SettingsFile)
            End If
        End If

        ' When neither file exists, mSettings and the four caches keep their previous contents. On
        ' the first load that means every mapping lookup misses.
        If (File.Exists(SettingsFile)) Then
            mSettings = New AddInSettings
            mSettings.ReadXml(SettingsFile)

            ' Each Init method clears and refills one cache from mSettings, so calling this method
            ' again also works as a reload.
            InitElementTypeMapping()
            InitSurfaceTextureMapping()
            InitSurfaceTextureDirectionMapping()
            InitGeometricCharacteristicMappingCache()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same copy-default-then-read pattern as InitApplicationSettings, with
    ''' DefaultTestplanWizardSettings.xml as the shipped default. Reads languages, localized texts
    ''' and dimension sets.
    ''' </summary>
    Private Sub InitTestplanWizardSettings()
        Dim SettingsFile As String = Path.Combine(CommonSettingsPath, "TestplanWizard.settings")

        If (Not File.Exists(SettingsFile)) Then
            Dim DefaultSettingsFile As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            DefaultSettingsFile = Path.Combine(DefaultSettingsFile, "DefaultTestplanWizardSettings.xml")

            If (File.Exists(DefaultSettingsFile)) Then
                File.Copy(DefaultSettingsFile, SettingsFile)
            End If
        End If

        If (File.Exists(SettingsFile)) Then
            Dim Settings As New TestplanWizardSettings
            Settings.ReadXml(SettingsFile)

            ' A language row is used only when its default flag, display name and code are all
            ' present; code and name are trimmed. It is appended to mWizardLanugages, so calling
            ' this again without ReloadWizardSettings would add the languages twice.
            For Each Lang As TestplanWizardSettings.LanguagesRow In Settings.Languages
                If (Not Lang.Is_DefaultNull) AndAlso (Not Lang.IsDisplayNameNull) AndAlso (Not Lang.IsLanguageCodeNull) Then
                    Dim WizardLanguageInfo As New WizardLanguageInfo(Trim(Lang.LanguageCode), Trim(Lang.DisplayName), Lang._Default)

                    mWizardLanugages.Add(WizardLanguageInfo)
                End If
            Next

            Dim LocalizationInfos As New List(Of WizardLocalizationValueInfo)

            ' A localized text is kept only with ID, language code and text all present. Code and
            ' text are trimmed.
            For Each LocValue As TestplanWizardSettings.LocalizationValuesRow In Settings.LocalizationValues
                If (Not LocValue.IsIDNull) AndAlso (Not LocValue.IsLanguageCodeNull) AndAlso (Not LocValue.IsTextNull) Then
                    Dim LocalizationInfo As New WizardLocalizationValueInfo(LocValue.ID, Trim(LocValue.LanguageCode), Trim(LocValue.Text))

                    LocalizationInfos.Add(LocalizationInfo)
                End If
            Next


            ' Uses the languages gathered above and this local list of texts. The texts are not
            ' kept anywhere except inside the resulting DimensionInfo objects.
            InitDimensionSetCache(Settings, LocalizationInfos)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other two files, no shipped default is copied. Without ExportProperties.settings
    ''' the list stays as it was.
    ''' </summary>
    Private Sub InitExportProperties()
        Dim SettingsFile As String = Path.Combine(CommonSettingsPath, "ExportProperties.settings")

        If (File.Exists(SettingsFile)) Then
            Dim Settings As New ExportPropertySettings
            Settings.ReadXml(SettingsFile)

            For Each Info As ExportPropertySettings.ExportPropertiesRow In Settings.ExportProperties
                ' Rows missing any of the five columns are skipped. The property set is resolved
                ' from its stored name and the source from its stored type;
                ' SaveExportPropertySettings writes those same two values.
                If (Not Info.IsNameNull) AndAlso (Not Info.IsPropertySetNull) AndAlso (Not Info.IsSourceNull) AndAlso (Not Info.IsKeyNull) AndAlso (Not Info.IsIndexNull) Then
                    Dim PropInfo As New ExportPropertyInfo

                    PropInfo.Name = Info.Name
                    PropInfo.PropertySet = PropertySetDefinition.GetByName(Info.PropertySet)
                    PropInfo.Source = PropertySource.GetByType(Info.Source)
                    PropInfo.Key = Info.Key
                    PropInfo.Index = Info.Index

                    mExportPropertyList.Add(PropInfo)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies stored licence values into mLicenseSettings before the licensing library uses them.
    ''' SaveLicenseSettings writes them back to the same keys.
    ''' </summary>
    Private Sub InitLicenseSettings()
        mLicenseSettings.ApplicationIcon = My.Resources.logo
        mLicenseSettings.ApplicationName = "Talratra.Testplan"
        mLicenseSettings.ClientMachine = System.Environment.MachineName
        mLicenseSettings.LicenseFile = LicenseFile
        mLicenseSettings.LicKey = modConstants.LICKEY
        mLicenseSettings.LocalMD5 = "<LOCAL_MD5>"
        ' Local mode when the stored mode equals LOCAL, and also when nothing is stored. NETWORK,
        ' as written by SaveLicenseSettings, gives network mode.
        mLicenseSettings.LocalMode = (mCommonSettingsHandler.GetCommonStringValue("LICENCE_MODE", "LOCAL") = "LOCAL")
        mLicenseSettings.ServerName = mCommonSettingsHandler.GetCommonStringValue("LICENCE_SERVER", "")
        ' Port is 0 and timeout is 10 when no value is stored.
        mLicenseSettings.Port = mCommonSettingsHandler.GetCommonIntValue("LICENCE_PORT", 0)
        mLicenseSettings.RemoteTimeOut = mCommonSettingsHandler.GetCommonIntValue("LICENCE_TIMEOUT", 10)
        mLicenseSettings.MessageBoxErrorTitle = My.Resources.Msg_TitleError
        mLicenseSettings.MessageBoxInfoTitle = My.Resources.Msg_TitleInfo
        mLicenseSettings.ProductCode = "RTTPINV15"
        mLicenseSettings.TrialCode = TrialCode
        mLicenseSettings.TrialFile = mTrialLicenseFile
        ' The running assembly's path is handed over as the assembly to take the build date from.
        mLicenseSettings.BuildDateAssembly = System.Reflection.Assembly.GetExecutingAssembly.Location
        mLicenseSettings.TryToGetTrial = True
    End Sub

    ''' <summary>
    ''' Turns the wizard tables into group, dimension set and dimension objects. Groups are kept in
    ''' file order. A group ID seen again is skipped together with all its sets. A dimension set is
    ''' kept only when at least one of its languages is a known wizard language.
    ''' </summary>
    Private Sub InitDimensionSetCache(Settings As TestplanWizardSettings, LocalizationValues As List(Of WizardLocalizationValueInfo))
        ' The first language flagged as default. When none is flagged this is Nothing, and
        ' dimension names stay as stored in the file.
        Dim DefaultLanguage As WizardLanguageInfo = mWizardLanugages.Where(Function(l As WizardLanguageInfo) l.IsDefault).FirstOrDefault

        For Each DimensionSetGroupRow As TestplanWizardSettings.DimensionSetGroupRow In Settings.DimensionSetGroup
            Dim DimensionSetGroupName As String = ""

            If (Not DimensionSetGroupRow.IsNameNull) Then
                DimensionSetGroupName = DimensionSetGroupRow.Name
            End If

            ' The group is added to both the cache and the list at once, so the cache only serves
            ' to detect repeated IDs.
            If (Not mDimensionSetGroupCache.ContainsKey(DimensionSetGroupRow.ID)) Then
                Dim DimensionSetGroup As New DimensionSetGroupInfo(DimensionSetGroupName)

                mDimensionSetGroupCache.Add(DimensionSetGroupRow.ID, DimensionSetGroup)
                mDimensionSetGroupList.Add(DimensionSetGroup)

                For Each DimensionSetRow As TestplanWizardSettings.DimensionSetRow In DimensionSetGroupRow.GetDimensionSetRows
                    Dim DimensionSetName As String = ""
                    Dim DimensionSetLanguages As New List(Of String)

                    If (Not DimensionSetRow.IsNameNull) Then
                        DimensionSetName = DimensionSetRow.Name
                    End If

                    If (Not DimensionSetRow.IsLanguagesNull) Then
                        ' The Languages column is a semicolon-separated list. Each code is trimmed
                        ' and upper-cased, so "de; en " becomes DE and EN.
                        DimensionSetLanguages.AddRange(DimensionSetRow.Languages.Split(";"c).Select(Function(s As String) Trim(s).ToUpperInvariant))
                    End If

                    Dim DimensionSetInfo As New DimensionSetInfo(DimensionSetName)

                    'Die von den Sprachen abhängigen Bemaßungssätze ermitteln
                    DimensionSetInfo.Languages.AddRange(mWizardLanugages.Where(Function(l As WizardLanguageInfo) DimensionSetLanguages.Contains(Trim(l.LanguageCode).ToUpperInvariant)))

                    ' A set without any matching language is not added to the group, and its
                    ' dimensions are never read.
                    If (DimensionSetInfo.Languages.Count > 0) Then
                        DimensionSetGroup.DimensionSets.Add(DimensionSetInfo)

                        For Each DimensionRow As TestplanWizardSettings.DimensionsRow In DimensionSetRow.GetDimensionsRows
                            'Werte ermitteln
                            Dim DimensionName As String = ""
                            ' Defaults used when a column is null: empty name, rank 0, both flags
                            ' false, and localization ID -1.
                            Dim DimensionRank As Long = 0
                            Dim DimensionChangeText As Boolean = False
                            Dim DimensionFree As Boolean = False
                            Dim DimensionMappingID As Integer = -1

                            If (Not DimensionRow.IsNameNull) Then
                                DimensionName = DimensionRow.Name
                            End If
                            If (Not DimensionRow.IsRankNull) Then
                                DimensionRank = DimensionRow.Rank
                            End If
                            If (Not DimensionRow.IsChangeTextNull) Then
                                DimensionChangeText = DimensionRow.ChangeText
                            End If
                            If (Not DimensionRow.IsFreeNull) Then
                                DimensionFree = DimensionRow.Free
                            End If
                            If (Not DimensionRow.IsLocalizationIDNull) Then
                                DimensionMappingID = DimensionRow.LocalizationID
                            End If

                            Dim DimensionLocalizationValues As New List(Of WizardLocalizationValueInfo)

                            ' Collects all texts with the dimension's localization ID, one per
                            ' language where the file provides it. With the default -1, only texts
                            ' whose ID is -1 would match.
                            DimensionLocalizationValues.AddRange(LocalizationValues.Where(Function(v As WizardLocalizationValueInfo) v.ID = DimensionMappingID))

                            If (DefaultLanguage IsNot Nothing) Then
                                ' Language codes are compared ignoring case. For example, default
                                ' language "de" and a text row coded "DE" with text "Länge" make
                                ' the dimension's name "Länge".
                                Dim DimValue As WizardLocalizationValueInfo = DimensionLocalizationValues.Where(Function(v As WizardLocalizationValueInfo) String.Equals(v.LanguageCode, DefaultLanguage.LanguageCode, StringComparison.OrdinalIgnoreCase)).FirstOrDefault

                                If (DimValue IsNot Nothing) Then
                                    DimensionName = DimValue.Text
                                End If
                            End If

                            Dim DimensionInfo As New DimensionInfo(DimensionName, DimensionRank, DimensionChangeText, DimensionFree)

                            ' All texts for this ID are kept, not just the default one, so other
                            ' languages can be shown later.
                            DimensionInfo.LocalizationValues.AddRange(DimensionLocalizationValues)

                            DimensionSetInfo.Dimensions.Add(DimensionInfo)
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clearing first lets this run again without Add failing on existing keys. Rows without a key
    ''' are ignored, and for a repeated key the first row wins.
    ''' </summary>
    Private Sub InitGeometricCharacteristicMappingCache()
        mGeometricCharacteristicMappingCache.Clear()

        For Each Info As AddInSettings.GeometricCharacteristicMappingRow In mSettings.GeometricCharacteristicMapping
            If (Not Info.IsCharacteristicNull) Then
                Dim Key As String = Trim(Info.Characteristic).ToUpperInvariant

                If (Not mGeometricCharacteristicMappingCache.ContainsKey(Key)) Then
                    mGeometricCharacteristicMappingCache.Add(Key, Info.OutputValue)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same rules as the geometric characteristic cache: cleared first, null keys skipped, first
    ''' row wins, keys trimmed and upper-cased.
    ''' </summary>
    Private Sub InitElementTypeMapping()
        mElementTypeMappingCache.Clear()

        For Each Info As AddInSettings.ElementTypeMappingRow In mSettings.ElementTypeMapping
            If (Not Info.IsElementTypeNull) Then
                Dim Key As String = Trim(Info.ElementType).ToUpperInvariant

                If (Not mElementTypeMappingCache.ContainsKey(Key)) Then
                    mElementTypeMappingCache.Add(Key, Info.OutputValue)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same rules, keyed by surface texture type.
    ''' </summary>
    Private Sub InitSurfaceTextureMapping()
        mSurfaceTextureMappingCache.Clear()

        For Each Info As AddInSettings.SurfaceTextureMappingRow In mSettings.SurfaceTextureMapping
            If (Not Info.IsSurfaceTextureTypeNull) Then
                Dim Key As String = Trim(Info.SurfaceTextureType).ToUpperInvariant

                If (Not mSurfaceTextureMappingCache.ContainsKey(Key)) Then
                    mSurfaceTextureMappingCache.Add(Key, Info.OutputValue)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same rules, keyed by direction.
    ''' </summary>
    Private Sub InitSurfaceTextureDirectionMapping()
        mSurfaceTextureDirectionMappingCache.Clear()

        For Each Info As AddInSettings.SurfaceTextureDirectionMappingRow In mSettings.SurfaceTextureDirectionMapping
            If (Not Info.IsDirectionNull) Then
                Dim Key As String = Trim(Info.Direction).ToUpperInvariant

                If (Not mSurfaceTextureDirectionMappingCache.ContainsKey(Key)) Then
                    mSurfaceTextureDirectionMappingCache.Add(Key, Info.OutputValue)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Matches handler Name ignoring case. The first match in the order the constructor registered
    ''' the handlers wins; the result is Nothing when none matches.
    ''' </summary>
    Public Function GetCustomSettingsHandlerByName(ByVal Name As String) As ICustomSettingsHandler Implements ISettingsHandler.GetCustomSettingsHandlerByName

        Return mCustomSettingsHandlerList.Where(Function(h As ICustomSettingsHandler) String.Equals(h.Name, Name, StringComparison.OrdinalIgnoreCase)).FirstOrDefault

    End Function

    Public ReadOnly Property LicenseAssembly As String
        Get
            Return mLicenseAssembly
        End Get
    End Property

    ''' <summary>
    ''' Returns the object itself. Changes made to it are stored only after SaveLicenseSettings is
    ''' called.
    ''' </summary>
    Public ReadOnly Property LicenseSettings As Norverio.Common.Settings
        Get
            Return mLicenseSettings
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list, not a copy. ReloadWizardSettings replaces the field with a new list,
    ''' so a reference taken earlier keeps the old groups.
    ''' </summary>
    Public Function GetDimensionSetGroups() As List(Of DimensionSetGroupInfo)
        Return mDimensionSetGroupList
    End Function

    ''' <summary>
    ''' Looks up the trimmed, upper-cased argument. On a miss TryGetValue sets OutputValue to
    ''' Nothing, so the caller gets Nothing, not an empty string. A Nothing argument becomes an
    ''' empty key through Trim.
    ''' </summary>
    Public Function GetGeometricCharacteristicMapping(Direction As String) As String
        Dim OutputValue As String = ""

        mGeometricCharacteristicMappingCache.TryGetValue(Trim(Direction).ToUpperInvariant, OutputValue)

        Return OutputValue
    End Function

    ''' <summary>
    ''' Same lookup rules as GetGeometricCharacteristicMapping, against the direction cache: Nothing
    ''' on a miss.
    ''' </summary>
    Public Function GetSurfaceTextureDirectionMapping(Direction As String) As String
        Dim OutputValue As String = ""

        mSurfaceTextureDirectionMappingCache.TryGetValue(Trim(Direction).ToUpperInvariant, OutputValue)

        Return OutputValue
    End Function

    ''' <summary>
    ''' Same lookup rules against the surface texture cache: Nothing on a miss.
    ''' </summary>
    Public Function GetSurfaceTextureMapping(SurfaceTextureType As String) As String
        Dim OutputValue As String = ""

        mSurfaceTextureMappingCache.TryGetValue(Trim(SurfaceTextureType).ToUpperInvariant, OutputValue)

        Return OutputValue
    End Function

    ''' <summary>
    ''' Same lookup rules against the element type cache: Nothing on a miss.
    ''' </summary>
    Public Function GetElementTypeMapping(ElementType As String) As String
        Dim OutputValue As String = ""

        mElementTypeMappingCache.TryGetValue(Trim(ElementType).ToUpperInvariant, OutputValue)

        Return OutputValue
    End Function

    'Pfade liegt in %AppData%\Roaming
    Public ReadOnly Property ApplicationDataPath As String
        Get
            Return mApplicationDataPath
        End Get
    End Property

    ''' <summary>
    ''' The setter also stores the path under the custom key that the constructor reads at the next
    ''' start. It does not inform the other handlers or move files; UpdateCommonSettingsPath does
    ''' that.
    ''' </summary>
    Public Property CommonSettingsPath As String
        Get
            Return mCommonSettingsPath
        End Get
        Set(value As String)
            mCommonSettingsPath = value
            mCommonSettingsHandler.SetCustomStringValue("CommonSettingsPath", mCommonSettingsPath)
        End Set
    End Property

    ''' <summary>
    ''' This and the following options read the stored value on every get and write straight through
    ''' on set, with no caching in this class. Common or Custom in the call decides which group of
    ''' values in the common handler holds the option.
    ''' </summary>
    Public Property SymbolsForActiveSheetOnly As Boolean
        Get
            Return mCommonSettingsHandler.GetCommonBoolValue("SymbolsForActiveSheetOnly", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCommonBoolValue("SymbolsForActiveSheetOnly", value)
        End Set
    End Property

    Public Property DisableNumberChange As Boolean
        Get
            Return mCommonSettingsHandler.GetCommonBoolValue("DisableNumberChange", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCommonBoolValue("DisableNumberChange", value)
        End Set
    End Property

    Public Property DisableNumberChangeProperty As String
        Get
            Return mCommonSettingsHandler.GetCommonStringValue("DisableNumberChangeProperty", "")
        End Get
        Set(value As String)
            mCommonSettingsHandler.SetCommonStringValue("DisableNumberChangeProperty", value)
        End Set
    End Property

    Public Property DisableNumberChangeValue As String
        Get
            ' Default is "123" when nothing is stored.
            Return mCommonSettingsHandler.GetCommonStringValue("DisableNumberChangeValue", "123")
        End Get
        Set(value As String)
            mCommonSettingsHandler.SetCommonStringValue("DisableNumberChangeValue", value)
        End Set
    End Property

    Public Property RefreshStampData As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("RefreshStampData", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("RefreshStampData", value)
        End Set
    End Property

    Public Property DimensionSetSingleSelection As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("DimensionSetSingleSelection", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("DimensionSetSingleSelection", value)
        End Set
    End Property

    Public Property DimensionSetExcludeOrigin As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("DimensionSetExcludeOrigin", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("DimensionSetExcludeOrigin", value)
        End Set
    End Property

    Public Property DimensionSetExcludeReference As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("DimensionSetExcludeReference", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("DimensionSetExcludeReference", value)
        End Set
    End Property

    Public Property ExportChamferPattern As String
        Get
            ' The default pattern is "Sm. <DIST>x<ANGLE>" followed by a degree sign.
            Return mCommonSettingsHandler.GetCommonStringValue("ExportChamferPattern", "Sm. <DIST>x<ANGLE>" & CChar("°"))
        End Get
        Set(value As String)
            mCommonSettingsHandler.SetCommonStringValue("ExportChamferPattern", value)
            ' Keeps the static export pattern in step, so exports use the new pattern without a
            ' restart.
            TestStep.ChamferPatternExport.Pattern = value
        End Set
    End Property


    Public Property ExportIncludeHeader As Boolean
        Get
            Return mCommonSettingsHandler.GetCommonBoolValue("ExportIncludeHeader", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCommonBoolValue("ExportIncludeHeader", value)
        End Set
    End Property

    Public Property ExportMultiValueSeparator As String
        Get
            ' The separator defaults to "." when none is stored.
            Return mCommonSettingsHandler.GetCommonStringValue("ExportMultiValueSeparator", ".")
        End Get
        Set(value As String)
            mCommonSettingsHandler.SetCommonStringValue("ExportMultiValueSeparator", value)
        End Set
    End Property

    Public Property ExportUseTolerancePrecision As Boolean
        Get
            Return mCommonSettingsHandler.GetCommonBoolValue("ExportUseTolerancePrecision", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCommonBoolValue("ExportUseTolerancePrecision", value)
        End Set
    End Property
    Public Property ExportUseDrawingFileFolder As Boolean
        Get
            Return mCommonSettingsHandler.GetCommonBoolValue("ExportUseDrawingFileFolder", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCommonBoolValue("ExportUseDrawingFileFolder", value)
        End Set
    End Property


    Public Property ChamferPatternMode As EnumPatternMode
        Get
            ' Stored as an integer and cast back to the enum, with 1 as the default. A stored
            ' number outside the defined members still casts without an error.
            Return CType(mCommonSettingsHandler.GetCommonIntValue("ChamferPatternMode", 1), EnumPatternMode)
        End Get
        Set(value As EnumPatternMode)
            mCommonSettingsHandler.SetCommonIntValue("ChamferPatternMode", value)
        End Set
    End Property

    Public Property HolePatternMode As EnumPatternMode
        Get
            Return CType(mCommonSettingsHandler.GetCommonIntValue("HolePatternMode", 1), EnumPatternMode)
        End Get
        Set(value As EnumPatternMode)
            mCommonSettingsHandler.SetCommonIntValue("HolePatternMode", value)
        End Set
    End Property

    ''' <summary>
    ''' Used only for the licence settings. Its value is written back from mLicenseSettings in
    ''' SaveLicenseSettings.
    ''' </summary>
    Private Property TrialCode As String
        Get
            Return mCommonSettingsHandler.GetCustomStringValue("TrialCode", "<TRIAL_CODE>")
        End Get
        Set(value As String)
            mCommonSettingsHandler.SetCustomStringValue("TrialCode", value)
        End Set
    End Property

    ''' <summary>
    ''' Empty when nothing is stored. It is passed to the licensing settings and updated from them
    ''' on save.
    ''' </summary>
    Private Property LicenseFile As String
        Get
            Return mCommonSettingsHandler.GetCustomStringValue("LicenseFile", "")
        End Get
        Set(value As String)
            mCommonSettingsHandler.SetCustomStringValue("LicenseFile", value)
        End Set
    End Property

    Public Property FilterDisplay As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterDisplay", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterDisplay", value)
        End Set
    End Property

    Public Property FilterDimensions As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterDimensions", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterDimensions", value)
        End Set
    End Property

    Public Property FilterReferenceDimensions As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterReferenceDimensions", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterReferenceDimensions", value)
        End Set
    End Property


    Public Property FilterDimensionsWithToleranceOnly As Boolean
        Get
            ' The stored key ends in TolerancesOnly, unlike the property name. The key string is
            ' what must stay unchanged to keep values saved earlier.
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterDimensionsWithTolerancesOnly", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterDimensionsWithTolerancesOnly", value)
        End Set
    End Property

    Public Property FilterOrdinateSetOrigins As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterOrdinateSetOrigins", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterOrdinateSetOrigins", value)
        End Set
    End Property

    Public Property FilterHolesAndThreads As Boolean
        Get
            ' The stored key says "Hole", not "Holes". Keep the key as is so saved values are
            ' still found.
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterHoleAndThreads", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterHoleAndThreads", value)
        End Set
    End Property

    Public Property FilterHolesAndThreadsWithTolerances As Boolean
        Get
            ' The stored key also uses "Hole", as in FilterHolesAndThreads.
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterHoleAndThreadsWithTolerances", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterHoleAndThreadsWithTolerances", value)
        End Set
    End Property

    Public Property FilterNotes As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterNotes", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterNotes", value)
        End Set
    End Property

    Public Property FilterSymbols As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterSymbols", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterSymbols", value)
        End Set
    End Property

    Public Property FilterOthers As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterOthers", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterOthers", value)
        End Set
    End Property

    Public Property FilterSurfaceTextures As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("FilterSurfaceTextures", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("FilterSurfaceTextures", value)
        End Set
    End Property


    Public Property MultiSelectAutonumber As Boolean
        Get
            Return mCommonSettingsHandler.GetCustomBoolValue("MultiSelectAutonumber", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCustomBoolValue("MultiSelectAutonumber", value)
        End Set
    End Property

    Public Property UpdateProjectParameter As Boolean
        Get
            Return mCommonSettingsHandler.GetCommonBoolValue("UpdateProjectParameter", False)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCommonBoolValue("UpdateProjectParameter", value)
        End Set
    End Property

    Public Property ShowUpgradeWarning As Boolean
        Get
            Return mCommonSettingsHandler.GetCommonBoolValue("ShowUpgradeWarning", True)
        End Get
        Set(value As Boolean)
            mCommonSettingsHandler.SetCommonBoolValue("ShowUpgradeWarning", value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored string, or the built-in default when none is stored. No comparison or
    ''' hashing happens in this class.
    ''' </summary>
    Public Property OptionsPassword As String
        Get
            Return mCommonSettingsHandler.GetCommonStringValue("OptionsPassword", "<OPTIONS_PASSWORD_HASH>")
        End Get
        Set(value As String)
            mCommonSettingsHandler.SetCommonStringValue("OptionsPassword", value)
        End Set
    End Property

    ''' <summary>
    ''' A boolean stored under the key TableAddCustomTolerances but exposed as text. Get yields
    ''' "True" or "False", and set converts back with CBool, which throws for text that is neither a
    ''' boolean nor a number.
    ''' </summary>
    Public Property TableAddCommonTolerances As String
        Get
            Return CStr(mCommonSettingsHandler.GetCustomBoolValue("TableAddCustomTolerances", False))
        End Get
        Set(value As String)
            mCommonSettingsHandler.SetCustomBoolValue("TableAddCustomTolerances", CBool(value))
        End Set
    End Property

    Public Property TableToleranceClass As String
        Get
            Return mCommonSettingsHandler.GetCustomStringValue("TableToleranceClass", "")
        End Get
        Set(value As String)
            mCommonSettingsHandler.SetCustomStringValue("TableToleranceClass", value)
        End Set
    End Property

    Public Property TableTableDefinition As String
        Get
            Return mCommonSettingsHandler.GetCustomStringValue("TableTableDefinition", "")
        End Get
        Set(value As String)
            mCommonSettingsHandler.SetCustomStringValue("TableTableDefinition", value)
        End Set
    End Property

    Public ReadOnly Property ExportProperties As List(Of ExportPropertyInfo)
        Get
            Return mExportPropertyList
        End Get
    End Property

    ''' <summary>
    ''' Kept in memory only and never stored, so it starts as False on every run.
    ''' </summary>
    Public Property TestplanLayerVisible As Boolean = False

    ''' <summary>
    ''' Moves all settings to a new shared folder: the path is stored, every handler except the form
    ''' settings gets the new path, and the three XML files are carried over.
    ''' </summary>
    Public Sub UpdateCommonSettingsPath(ByVal oldSettingaPath As String, ByVal newSettingsPath As String)
        ' Going through the property stores the new path for the next start, and the handlers
        ' below read it back.
        CommonSettingsPath = newSettingsPath

        mCommonToleranceSettings.UpdateCommonSettingsPath(CommonSettingsPath)
        mTestplanTypeSettings.UpdateCommonSettingsPath(CommonSettingsPath)
        mProjectParameterSettings.UpdateCommonSettingsPath(CommonSettingsPath)
        mExportSettings.UpdateCommonSettingsPath(CommonSettingsPath)
        mJalnenorExportSettings.UpdateCommonSettingsPath(CommonSettingsPath)
        mPropertySettings.UpdateCommonSettingsPath(CommonSettingsPath)
        mCommonSettingsHandler.UpdateCommonSettingsPath(CommonSettingsPath)
        mTableSettingsHandler.UpdateCommonSettingsPath(CommonSettingsPath)
        mCalculationSettings.UpdateCommonSettingsPath(CommonSettingsPath)
        ' Each of the three XML files follows the same rule: it is copied from the old folder when
        ' the new folder has none and the old one has it; otherwise it is reloaded from the new
        ' folder. For example, if the new folder already has ExportProperties.settings, that file
        ' replaces the in-memory list. After a copy no reload happens, so the list keeps what was
        ' loaded before.
        Dim SourceFile As String = Path.Combine(oldSettingaPath, "ExportProperties.settings")
        Dim DstFile As String = Path.Combine(newSettingsPath, "ExportProperties.settings")

        If (Not File.Exists(DstFile) AndAlso File.Exists(SourceFile)) Then
            File.Copy(SourceFile, DstFile)
        Else
            ' GetHandler returns the stored instance. Once construction has finished, that is this
            ' same object.
            GetHandler().ReloadExportPropertySettings()
        End If

        SourceFile = Path.Combine(oldSettingaPath, "TestplanWizard.settings")
        DstFile = Path.Combine(newSettingsPath, "TestplanWizard.settings")

        If (Not File.Exists(DstFile) AndAlso File.Exists(SourceFile)) Then
            File.Copy(SourceFile, DstFile)
        Else
            GetHandler().ReloadWizardSettings()
        End If

        SourceFile = Path.Combine(oldSettingaPath, "Application.settings")
        DstFile = Path.Combine(newSettingsPath, "Application.settings")

        If (Not File.Exists(DstFile) AndAlso File.Exists(SourceFile)) Then
            File.Copy(SourceFile, DstFile)
        Else
            GetHandler().ReloadApplicationSettings()
        End If
    End Sub

    ''' <summary>
    ''' Reloads by re-running InitApplicationSettings, whose mapping Init methods clear their caches
    ''' before refilling them.
    ''' </summary>
    Private Sub ReloadApplicationSettings()

        InitApplicationSettings()

    End Sub

    ''' <summary>
    ''' Call this after the licensing library has changed mLicenseSettings. It writes licence file
    ''' and trial code as custom values and mode, server, port and timeout as common values, using
    ''' the keys InitLicenseSettings reads.
    ''' </summary>
    Public Sub SaveLicenseSettings()
        LicenseFile = mLicenseSettings.LicenseFile
        TrialCode = mLicenseSettings.TrialCode

        If (mLicenseSettings.LocalMode) Then
            mCommonSettingsHandler.SetCommonStringValue("LICENCE_MODE", "LOCAL")
        Else
            mCommonSettingsHandler.SetCommonStringValue("LICENCE_MODE", "NETWORK")
        End If
        mCommonSettingsHandler.SetCommonStringValue("LICENCE_SERVER", mLicenseSettings.ServerName)
        mCommonSettingsHandler.SetCommonIntValue("LICENCE_PORT", mLicenseSettings.Port)
        mCommonSettingsHandler.SetCommonIntValue("LICENCE_TIMEOUT", mLicenseSettings.RemoteTimeOut)
    End Sub

    ''' <summary>
    ''' Rebuilds ExportProperties.settings in the current shared folder from the in-memory list;
    ''' callers change that list through ExportProperties first. An empty list writes a file with no
    ''' rows.
    ''' </summary>
    Public Sub SaveExportPropertySettings()
        Dim SettingsFile As String = Path.Combine(CommonSettingsPath, "ExportProperties.settings")

        Dim Settings As New ExportPropertySettings

        For Each Info As ExportPropertyInfo In mExportPropertyList
            Dim PropertyRow As ExportPropertySettings.ExportPropertiesRow = Settings.ExportProperties.NewExportPropertiesRow

            PropertyRow.Name = Info.Name
            ' The property set is saved by InternalName and the source by SourceType, the values
            ' InitExportProperties resolves back with GetByName and GetByType.
            PropertyRow.PropertySet = Info.PropertySet.InternalName
            PropertyRow.Source = Info.Source.SourceType
            PropertyRow.Key = Info.Key
            PropertyRow.Index = Info.Index

            Settings.ExportProperties.AddExportPropertiesRow(PropertyRow)
        Next
        Settings.WriteXml(SettingsFile)
    End Sub

    ''' <summary>
    ''' All three collections are replaced before reloading, because InitTestplanWizardSettings
    ''' appends languages and InitDimensionSetCache skips group IDs already in the cache.
    ''' </summary>
    Private Sub ReloadWizardSettings()
        mWizardLanugages = New List(Of WizardLanguageInfo)
        mDimensionSetGroupCache = New Dictionary(Of Long, DimensionSetGroupInfo)
        mDimensionSetGroupList = New List(Of DimensionSetGroupInfo)

        InitTestplanWizardSettings()
    End Sub

    ''' <summary>
    ''' Replaced rather than cleared, because InitExportProperties only appends. A list taken
    ''' earlier through ExportProperties keeps the old entries.
    ''' </summary>
    Private Sub ReloadExportPropertySettings()
        mExportPropertyList = New List(Of ExportPropertyInfo)

        InitExportProperties()

    End Sub

    ''' <summary>
    ''' Creates the instance on the first call, running the whole constructor including file copies
    ''' and the loading of every settings file. Every later call returns the same object.
    ''' </summary>
    Public Shared Function GetHandler() As SettingsHandler
        If (mSettingsHandler Is Nothing) Then mSettingsHandler = New SettingsHandler

        Return mSettingsHandler
    End Function

End Class
