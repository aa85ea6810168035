' Keeps the JALNENOR export mappings for one settings folder in memory and persists them as XML in
' that folder through the typed JALNENORExportSettings dataset. The constructor, ReloadSettings
' and UpdateCommonSettingsPath all end in InitExportSettings. It first copies a default file from
' the assembly folder if the folder has no file. It then turns the rows into MappingInfo and
' ParameterMappingInfo objects by resolving the stored ids against export types, characteristic
' and document values, and the project's parameter definitions. Callers read or extend the two
' lists, often through the Get functions. Save writes both lists back as new rows and replaces the
' file, so the MappingId and KeyId values are renumbered on each save.
Imports System.IO
Imports System.Reflection
Imports Talratra.Testplan.Common.JALNENOR
Imports Talratra.Testplan.Common.Project
Namespace Talratra.Testplan.Common.Export.JALNENOR
Public Class SettingsHandler
    Implements ICustomSettingsHandler

    ''' <summary>
    ''' Returned by Name, which identifies this handler through ICustomSettingsHandler.
    ''' </summary>
    Public Const SETTINGSHANDLER_NAME As String = "JALNENORExportSettingsHandler"

    ''' <summary>
    ''' File name of the live settings file inside CommonSettingsPath; it is read on load and
    ''' overwritten by Save.
    ''' </summary>
    Private Const EXPORTSETTINGS_FILENAME As String = "JALNENOR.Export.settings"
    ''' <summary>
    ''' Default file looked for next to the executing assembly; it is copied in only when the live
    ''' file does not exist yet.
    ''' </summary>
    Private Const DEFAULT_EXPORTSETTINGS_FILENAME As String = "JALNENOR.Export.Settings.xml"

    ''' <summary>
    ''' Used only while loading, to resolve stored parameter ids against ParameterDefinitionList.
    ''' </summary>
    Private mProjectSettingsHandler As Project.SettingsHandler

#Region "Properties"
    Private _CommonSettingsPath As String
    Public Property CommonSettingsPath As String
        Get
            Return _CommonSettingsPath
        End Get
        Set(value As String)
            _CommonSettingsPath = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by InitMappings and by GetMappingByValue; Save writes every entry, including mappings
    ''' that have no keys.
    ''' </summary>
    Private _Mappings As New List(Of MappingInfo)
    Public ReadOnly Property Mappings As List(Of MappingInfo)
        Get
            Return _Mappings
        End Get
    End Property

    ''' <summary>
    ''' Filled by InitMappings and by GetParameterMappingByParameter; every entry is written by
    ''' Save.
    ''' </summary>
    Private _ParameterMappings As New List(Of ParameterMappingInfo)
    Public ReadOnly Property ParameterMappings As List(Of ParameterMappingInfo)
        Get
            Return _ParameterMappings
        End Get
    End Property

    Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
        Get
            Return SETTINGSHANDLER_NAME
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loading happens inside the constructor, so both fields must be assigned before
    ''' InitExportSettings runs. InitExportSettings needs the path, and InitMappings needs the
    ''' project handler to resolve parameters.
    ''' </summary>
    Public Sub New(CommonSettingsPath As String, ProjectSettingsHandler As Project.SettingsHandler)
        Me.CommonSettingsPath = CommonSettingsPath
        mProjectSettingsHandler = ProjectSettingsHandler
        InitExportSettings()
    End Sub

    ''' <summary>
    ''' The second File.Exists check is needed because the copy is skipped when no default file
    ''' ships with the assembly. In that case nothing is loaded and the lists keep their current
    ''' contents.
    ''' </summary>
    Private Sub InitExportSettings()
        Dim ExportSettingsFilePath As String = Path.Combine(CommonSettingsPath, EXPORTSETTINGS_FILENAME)
        If Not File.Exists(ExportSettingsFilePath) Then
            CopyDefaultSettings(ExportSettingsFilePath)
        End If
        If File.Exists(ExportSettingsFilePath) Then
            Dim ExportSettings As New JALNENORExportSettings
            ExportSettings.ReadXml(ExportSettingsFilePath)
            InitMappings(ExportSettings)
        End If
    End Sub
    Private Sub CopyDefaultSettings(TargetFileName As String)
        ' The default is looked up in the folder of the running assembly, not in the settings
        ' folder.
        Dim DefaultSettingsFileName As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        DefaultSettingsFileName = Path.Combine(DefaultSettingsFileName, DEFAULT_EXPORTSETTINGS_FILENAME)

        Dim TargetDir As String = Path.GetDirectoryName(TargetFileName)
        ' The target folder is created even when no default exists, so a later Save can write into
        ' it.
        If Not Directory.Exists(TargetDir) Then
            Directory.CreateDirectory(TargetDir)
        End If

        If File.Exists(DefaultSettingsFileName) Then
            ' File.Copy is called without overwrite. That is safe here only because
            ' InitExportSettings calls this method just when the target is missing.
            File.Copy(DefaultSettingsFileName, TargetFileName)
        End If
    End Sub
#Region "Load"
    ''' <summary>
    ''' Turns stored ids back into live objects. A row is skipped without error when any id no
    ''' longer resolves: a missing column, an unknown type or value, an unknown key, or an unknown
    ''' source value. Skipped rows therefore vanish from the file on the next Save. Value mappings
    ''' are appended without clearing Mappings first, so callers that reload must clear the list
    ''' beforehand, as ReloadSettings does.
    ''' </summary>
    Private Sub InitMappings(Settings As JALNENORExportSettings)
        For Each MappingSetting As JALNENORExportSettings.MappingsRow In Settings.Mappings
            Dim Value As ExportValueBase = Nothing
            Dim Mapping As MappingInfo = Nothing
            Dim Type As ExportTypeInfo = Nothing
            Dim JALNENORValue As ValueInfo = Nothing

            ' All three identifying columns must be present; otherwise the whole mapping row, with
            ' its keys and rules, is ignored.
            If Not MappingSetting.IsValueIDNull AndAlso Not MappingSetting.IsTestStepTypeNull AndAlso Not MappingSetting.IsTypeIDNull Then
                ' An export type matches only when both its TestStepType and its ID match, so
                ' equal IDs under different step types stay distinct.
                Type = ExportTypeInfo.TypeList.FirstOrDefault(
              Function(t)
                  Return t.TestStepType = MappingSetting.TestStepType AndAlso t.ID = MappingSetting.TypeID
              End Function)
                If Type IsNot Nothing Then
                    Value = Type.Values.FirstOrDefault(
                    Function(v)
                        Return v.ID = MappingSetting.ValueID
                    End Function)
                End If
                If Value IsNot Nothing Then
                    Mapping = New MappingInfo(Value)
                    ' Key rows hang under their mapping row through the dataset relation, so only
                    ' keys written for this MappingId are visited.
                    For Each JALNENORKeySetting As JALNENORExportSettings.JALNENORKeysRow In MappingSetting.GetJALNENORKeysRows
                        If Not JALNENORKeySetting.IsJALNENORKeyNull Then
                            ' Value-mapping keys resolve against CharacteristicValues, while
                            ' parameter-mapping keys further down resolve against DocumentValues.
                            JALNENORValue = ValueInfo.CharacteristicValues.FirstOrDefault(
                                Function(v)
                                    Return v.Key = JALNENORKeySetting.JALNENORKey
                                End Function)
                            If JALNENORValue IsNot Nothing Then
                                ' The resolved ValueInfo instance is added here and stored in each
                                ' rule below. Save pairs rules with keys by reference, so both
                                ' must be the same object.
                                Mapping.JALNENORValues.Add(JALNENORValue)
                                ' Load ValueMapping
                                For Each ValueMappingSetting As JALNENORExportSettings.ValueMappingRow In JALNENORKeySetting.GetValueMappingRows
                                    If Not ValueMappingSetting.IsIsTextMappingNull Then
                                        ' AndAlso binds tighter than OrElse. A text rule therefore
                                        ' needs SourceValueText, and a list rule needs
                                        ' SourceValueList; otherwise the rule is dropped.
                                        If ValueMappingSetting.IsTextMapping AndAlso Not ValueMappingSetting.IsSourceValueTextNull OrElse
                                        Not ValueMappingSetting.IsTextMapping AndAlso Not ValueMappingSetting.IsSourceValueListNull Then
                                            If ValueMappingSetting.IsTextMapping Then
                                                ' TextMapping
                                                Dim JALNENORTargetValue As JALNENORPredefinedValue = Nothing
                                                ' A missing TargetValue leaves the target Nothing,
                                                ' but the text rule is still kept. Save writes -1
                                                ' for Nothing, and on load that -1 finds no target
                                                ' unless a predefined value has Id -1.
                                                If Not ValueMappingSetting.IsTargetValueNull Then
                                                    JALNENORTargetValue = JALNENORValue.PredefinedValues.FirstOrDefault(
                                                        Function(v)
                                                            Return v.Id = ValueMappingSetting.TargetValue
                                                        End Function)
                                                End If
                                                Dim ValueMapping As New ValueMappingInfo
                                                ValueMapping.JALNENORValue = JALNENORValue
                                                ValueMapping.SourceValueText = ValueMappingSetting.SourceValueText
                                                ValueMapping.IsTextMapping = True
                                                ValueMapping.TargetValue = JALNENORTargetValue
                                                Mapping.ValueMappings.Add(ValueMapping)
                                            Else
                                                ' ListMapping
                                                Dim SourceValue As IEnumTypeInfo = Nothing
                                                Dim JALNENORTargetValue As JALNENORPredefinedValue = Nothing
                                                ' The source values for a list rule depend on the
                                                ' kind of export value. A property value offers its
                                                ' definition's list values; any other value is
                                                ' converted to ExportValueTestStep and offers the
                                                ' enum values of its property type.
                                                If Value.ValueType = EnumExportValueType.Property Then
                                                    Dim ValueProp As ExportValueProperty = Value
                                                    SourceValue = ValueProp.PropertyDefinition.ListValues.FirstOrDefault(
                                                        Function(v)
                                                            Return v.Id = ValueMappingSetting.SourceValueList
                                                        End Function)
                                                Else
                                                    Dim ValueStep As ExportValueTestStep = Value
                                                    ' When a child property is set, its type replaces
                                                    ' the parent property's type as the source of enum
                                                    ' values.
                                                    Dim SourceType As Type = ValueStep.ValueProperty.PropertyType
                                                    If ValueStep.ChildProperty IsNot Nothing Then
                                                        SourceType = ValueStep.ChildProperty.PropertyType
                                                    End If
                                                    SourceValue = EnumTypeInfoHelper.GetValuesByType(SourceType).FirstOrDefault(
                                                        Function(v)
                                                            Return v.Id = ValueMappingSetting.SourceValueList
                                                        End Function)
                                                End If
                                                If Not ValueMappingSetting.IsTargetValueNull Then
                                                    JALNENORTargetValue = JALNENORValue.PredefinedValues.FirstOrDefault(
                                                        Function(v)
                                                            Return v.Id = ValueMappingSetting.TargetValue
                                                        End Function)
                                                End If
                                                ' Unlike text rules, a list rule is kept only when
                                                ' its source value still exists; a missing target
                                                ' alone does not drop it.
                                                If SourceValue IsNot Nothing Then
                                                    Dim ValueMapping As New ValueMappingInfo
                                                    ValueMapping.JALNENORValue = JALNENORValue
                                                    ValueMapping.SourceValueList = SourceValue
                                                    ValueMapping.TargetValue = JALNENORTargetValue
                                                    ValueMapping.IsTextMapping = False
                                                    Mapping.ValueMappings.Add(ValueMapping)
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                    ' The mapping is added even when none of its keys resolved, leaving it with
                    ' empty lists.
                    Me.Mappings.Add(Mapping)
                End If
            End If
        Next
        ' Load ParameterMapping
        ParameterMappings.Clear()
        ' ParameterMappings was cleared just above, so stored parameter mappings replace any
        ' earlier ones. Mappings, by contrast, only grows during this method.
        For Each MappingSetting As JALNENORExportSettings.ParameterMappingRow In Settings.ParameterMapping
            Dim JALNENORValue As ValueInfo = Nothing
            Dim ParameterMapping As ParameterMappingInfo = Nothing
            Dim Parameter As ParameterDefinition

            ' Both the mapping id and the parameter id must be present, or the row and its keys
            ' are skipped.
            If Not MappingSetting.IsMappingIdNull AndAlso Not MappingSetting.IsParameterIdNull Then
                Parameter = mProjectSettingsHandler.ParameterDefinitionList.FirstOrDefault(
                        Function(p)
                            Return p.Key = MappingSetting.ParameterId
                        End Function)
                If Parameter IsNot Nothing Then
                    ' The mapping is registered before its keys are resolved, so a parameter whose
                    ' keys are all unknown still appears, with an empty key list.
                    ParameterMapping = New ParameterMappingInfo(Parameter)
                    ParameterMappings.Add(ParameterMapping)
                    For Each JALNENORKeySetting As JALNENORExportSettings.JALNENORKeysRow In MappingSetting.GetJALNENORKeysRows
                        If Not JALNENORKeySetting.IsJALNENORKeyNull Then
                            JALNENORValue = ValueInfo.DocumentValues.FirstOrDefault(
                                                Function(v)
                                                    Return v.Key = JALNENORKeySetting.JALNENORKey
                                                End Function)
                            If JALNENORValue IsNot Nothing Then
                                ParameterMapping.JALNENORValues.Add(JALNENORValue)
                            End If
                        End If
                    Next
                End If
            End If
        Next
    End Sub
#End Region

#Region "Get"
    ''' <summary>
    ''' Matches on value ID plus reference equality of TypeInfo, so the same ID under another type
    ''' instance counts as a different mapping. When there is no match, a new empty mapping is
    ''' created and registered in Mappings. Callers therefore always get an object that the next
    ''' Save will write.
    ''' </summary>
    Public Function GetMappingByValue(Value As ExportValueBase) As MappingInfo
        Dim Mapping As MappingInfo = Mappings.Where(Function(m)
                                                        Return m.Value.ID = Value.ID AndAlso m.Value.TypeInfo Is Value.TypeInfo
                                                    End Function).FirstOrDefault
        If Mapping Is Nothing Then
            Mapping = New MappingInfo(Value)
            Mappings.Add(Mapping)
        End If
        Return Mapping
    End Function
    ''' <summary>
    ''' Matches by parameter Key. A miss creates and registers an empty mapping, so changes made to
    ''' the returned object are persisted by Save.
    ''' </summary>
    Public Function GetParameterMappingByParameter(Parameter As ParameterDefinition) As ParameterMappingInfo
        Dim Mapping As ParameterMappingInfo = ParameterMappings.Where(Function(m)
                                                                          Return m.Parameter.Key = Parameter.Key
                                                                      End Function).FirstOrDefault
        If Mapping Is Nothing Then
            Mapping = New ParameterMappingInfo(Parameter)
            ParameterMappings.Add(Mapping)
        End If
        Return Mapping
    End Function
#End Region


#Region "Save"
    ''' <summary>
    ''' Builds a new dataset from the in-memory lists only and overwrites the file. Nothing from the
    ''' previous file survives unless it is still in Mappings or ParameterMappings.
    ''' </summary>
    Public Sub Save()
        Dim Settings As New JALNENORExportSettings
        Dim ExportSettingsFilePath As String = Path.Combine(CommonSettingsPath, EXPORTSETTINGS_FILENAME)
        ' A single counter supplies MappingId for both value and parameter mappings, so an id
        ' never repeats between the Mappings and ParameterMapping rows. JALNENORKeys rows join to
        ' either parent through that one column. For example, two value mappings and one parameter
        ' mapping get ids 1, 2 and 3.
        Dim MappingID As Integer = 0
        ' KeyID is also shared by both loops, so each JALNENORKeys row gets a unique KeyId, and
        ' ValueMapping rows join to their key through it. For example, a first mapping with two
        ' keys uses KeyIds 1 and 2, and the next mapping's first key gets 3.
        Dim KeyID As Integer = 0

        For Each Mapping As MappingInfo In Mappings
            MappingID += 1
            Dim MapRow As JALNENORExportSettings.MappingsRow = Settings.Mappings.NewMappingsRow
            MapRow.MappingId = MappingID
            MapRow.ValueID = Mapping.Value.ID
            MapRow.TypeID = Mapping.Value.TypeInfo.ID
            MapRow.TestStepType = Mapping.Value.TypeInfo.TestStepType
            For Each JALNENORValue As ValueInfo In Mapping.JALNENORValues

                KeyID += 1
                Dim KeyRow As JALNENORExportSettings.JALNENORKeysRow = Settings.JALNENORKeys.NewJALNENORKeysRow
                KeyRow.KeyId = KeyID
                KeyRow.MappingId = MappingID
                KeyRow.JALNENORKey = JALNENORValue.Key
                Settings.JALNENORKeys.AddJALNENORKeysRow(KeyRow)
                ' Rules are matched to keys by reference. A rule whose JALNENORValue is not in
                ' JALNENORValues is not written.
                For Each ValueMapping As ValueMappingInfo In Mapping.ValueMappings.Where(Function(v) v.JALNENORValue Is JALNENORValue)
                    Dim MappingRow As JALNENORExportSettings.ValueMappingRow = Settings.ValueMapping.NewValueMappingRow
                    MappingRow.KeyId = KeyID
                    ' Text rules carry no source list value, so that column is left unset for
                    ' them. SourceValueText is written for both kinds of rule.
                    If ValueMapping.SourceValueList IsNot Nothing Then
                        MappingRow.SourceValueList = ValueMapping.SourceValueList.Id
                    End If
                    MappingRow.SourceValueText = ValueMapping.SourceValueText
                    MappingRow.IsTextMapping = ValueMapping.IsTextMapping
                    ' -1 marks a rule without a target value. On load it is looked up like any
                    ' other id.
                    MappingRow.TargetValue = If(ValueMapping.TargetValue Is Nothing, -1, ValueMapping.TargetValue.Id)
                    Settings.ValueMapping.AddValueMappingRow(MappingRow)
                Next
            Next
            Settings.Mappings.AddMappingsRow(MapRow)
        Next
        ' Save ParameterMapping
        For Each Mapping As ParameterMappingInfo In ParameterMappings
            MappingID += 1
            Dim MapRow As JALNENORExportSettings.ParameterMappingRow = Settings.ParameterMapping.NewParameterMappingRow
            MapRow.MappingId = MappingID
            MapRow.ParameterId = Mapping.Parameter.Key
            For Each JALNENORValue As ValueInfo In Mapping.JALNENORValues
                KeyID += 1
                Dim KeyRow As JALNENORExportSettings.JALNENORKeysRow = Settings.JALNENORKeys.NewJALNENORKeysRow
                KeyRow.KeyId = KeyID
                KeyRow.MappingId = MappingID
                KeyRow.JALNENORKey = JALNENORValue.Key
                Settings.JALNENORKeys.AddJALNENORKeysRow(KeyRow)
            Next
            Settings.ParameterMapping.AddParameterMappingRow(MapRow)
        Next
        ' The folder normally exists, because InitExportSettings creates it whenever the file was
        ' missing.
        Settings.WriteXml(ExportSettingsFilePath)
    End Sub

#End Region

    ''' <summary>
    ''' Moves the handler to a new folder. The old file is copied over only when the new folder has
    ''' none, so an existing file at the new path wins. Any error while creating the folder or
    ''' copying is swallowed. The reload still runs, then falls back to the default file or to empty
    ''' lists.
    ''' </summary>
    Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath
        Dim OldPath As String = Path.Combine(CommonSettingsPath, EXPORTSETTINGS_FILENAME)
        CommonSettingsPath = NewSettingsPath
        Dim NewPath As String = Path.Combine(CommonSettingsPath, EXPORTSETTINGS_FILENAME)

        If File.Exists(OldPath) AndAlso Not File.Exists(NewPath) Then
            Try
                Directory.CreateDirectory(CommonSettingsPath)
                File.Copy(OldPath, NewPath)
            Catch ex As Exception
            End Try
        End If

        ReloadSettings()
    End Sub

    ''' <summary>
    ''' Both lists are cleared before loading, because InitMappings only appends value mappings.
    ''' </summary>
    Public Sub ReloadSettings()
        ' Both lists are cleared here, so nothing from the previous folder remains when no file
        ' is loaded.
        Mappings.Clear()
        ParameterMappings.Clear()
        InitExportSettings()
    End Sub
End Class
End Namespace
