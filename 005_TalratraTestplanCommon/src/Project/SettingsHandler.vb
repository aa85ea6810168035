' Holds the project's parameter definitions and keeps them in a settings file named
' Project.settings under a common settings folder. ParameterDefinition carries one definition's
' key, type, default text, source type and rank. SettingsHandler loads the file into its
' definition list on construction through the typed ProjectSettings data set, and Save writes the
' whole list back in rank order. Changing the common path copies the existing file over when the
' new folder has none, then reloads from there.
Imports System.IO
Imports System.Xml.Serialization

Namespace Talratra.Testplan.Common.Project
''' <summary>
''' The key is fixed at construction; every other field can be edited afterwards. The key-only
''' constructor leaves SourceType as Nothing, and Save reads SourceType.Key, so such a definition
''' needs a source type before saving.
''' </summary>
Public Class ParameterDefinition
    Public Sub New(Key As String, _
                   DisplayName As String, _
                   ParameterType As EnumParameterType, _
                   DefaultValue As String, _
                   SourceType As SourceType, _
                   Rank As Integer, _
                   SourceKey As String)
        _Key = Key
        Me.DisplayName = DisplayName
        Me.ParameterType = ParameterType
        Me.DefaultValue = DefaultValue
        Me.SourceType = SourceType
        Me.SourceKey = SourceKey
        Me.Rank = Rank
    End Sub

    Public Sub New(Key As String)
        _Key = Key
    End Sub

    Private _Key As String
    Public ReadOnly Property Key As String
        Get
            Return _Key
        End Get
    End Property

    Private _DisplayName As String
    Public Property DisplayName As String
        Get
            Return _DisplayName
        End Get
        Set(value As String)
            _DisplayName = value
        End Set
    End Property

    Private _ParameterType As EnumParameterType
    Public Property ParameterType As EnumParameterType
        Get
            Return _ParameterType
        End Get
        Set(value As EnumParameterType)
            _ParameterType = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text in the serialized form that ProjectParameter.DeserializeFromString parses, for
    ''' example a tick count for a date.
    ''' </summary>
    Private _DefaultValue As String
    Public Property DefaultValue As String
        Get
            Return _DefaultValue
        End Get
        Set(value As String)
            _DefaultValue = value
        End Set
    End Property

    Private _SourceType As SourceType
    Public Property SourceType As SourceType
        Get
            Return _SourceType
        End Get
        Set(value As SourceType)
            _SourceType = value
        End Set
    End Property

    Private _SourceKey As String
    Public Property SourceKey As String
        Get
            Return _SourceKey
        End Get
        Set(value As String)
            _SourceKey = value
        End Set
    End Property

    ''' <summary>
    ''' Orders definitions on load and save. A row with no stored rank is given 99 when loaded.
    ''' </summary>
    Private _Rank As Integer
    Public Property Rank As Integer
        Get
            Return _Rank
        End Get
        Set(value As Integer)
            _Rank = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

End Class

Public Class SettingsHandler
    Implements ICustomSettingsHandler

    Public Const SETTINGSHANDLER_NAME As String = "ProjectSettingsHandler"
    Private Const SETTINGS_FILENAME As String = "Project.settings"

    ''' <summary>
    ''' The settings file name is derived from the path once here, so assigning CommonSettingsPath
    ''' directly later does not move it; UpdateCommonSettingsPath does.
    ''' </summary>
    Public Sub New(CommonSettingsPath As String)
        Me.CommonSettingsPath = CommonSettingsPath
        _FileName = Path.Combine(Me.CommonSettingsPath, SETTINGS_FILENAME)
        InitParameterDefinitions()
    End Sub

    Private _CommonSettingsPath As String
    Public Property CommonSettingsPath As String
        Get
            Return _CommonSettingsPath
        End Get
        Set(value As String)
            _CommonSettingsPath = value
        End Set
    End Property

    Private _ParameterDefinitionList As New List(Of ParameterDefinition)
    Public ReadOnly Property ParameterDefinitionList As List(Of ParameterDefinition)
        Get
            Return _ParameterDefinitionList
        End Get
    End Property

    Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
        Get
            Return SETTINGSHANDLER_NAME
        End Get
    End Property

    Private _FileName As String
    Public ReadOnly Property FileName As String
        Get
            Return _FileName
        End Get
    End Property

    ''' <summary>
    ''' Appends to the existing list, so callers that reload must clear it first, as ReloadSettings
    ''' does. A missing file leaves the list unchanged.
    ''' </summary>
    Private Sub InitParameterDefinitions()
        If File.Exists(FileName) Then
            Dim Settings As New ProjectSettings
            Settings.ReadXml(FileName)
            Dim NewParameterDefinition As ParameterDefinition

            For Each ParameterSetting As ProjectSettings.ProjectParameterDefinitionsRow In Settings.ProjectParameterDefinitions
                ' Rows missing a key, display name, type or source type are dropped. The default
                ' value and source key fall back to empty text.
                If Not ParameterSetting.IsKeyNull AndAlso
                   Not ParameterSetting.IsDisplayNameNull AndAlso
                   Not ParameterSetting.IsTypeNull AndAlso
                   Not ParameterSetting.IsSourceTypeNull Then

                    Dim DefaultValue As String = ""
                    If Not ParameterSetting.IsDefaultValueNull Then
                        DefaultValue = ParameterSetting.DefaultValue
                    End If
                    Dim Rank As Integer = 99
                    If Not ParameterSetting.IsRankNull Then
                        Rank = ParameterSetting.Rank
                    End If
                    Dim SourceKey As String = ""
                    If Not ParameterSetting.IsSourceKeyNull Then
                        SourceKey = ParameterSetting.SourceKey
                    End If
                    ' A row whose source type key is not registered in SourceType is skipped, so
                    ' source types added through AddSourceType must exist before loading.
                    Dim SourceType As SourceType = SourceType.GetByKey(ParameterSetting.SourceType)
                    If SourceType IsNot Nothing Then
                        NewParameterDefinition = New ParameterDefinition(ParameterSetting.Key, _
                                                                         ParameterSetting.DisplayName, _
                                                                         ParameterSetting.Type, _
                                                                         DefaultValue, _
                                                                         SourceType, _
                                                                         Rank, _
                                                                         SourceKey)
                        ParameterDefinitionList.Add(NewParameterDefinition)
                    End If
                End If
            Next

            ' List.Sort is not stable, so definitions with equal ranks may come out in any order.
            ParameterDefinitionList.Sort(Function(x, y) x.Rank.CompareTo(y.Rank))

            ' If any definition has rank 99, every rank is replaced by its list position and the
            ' file is rewritten. Ranks 3, 99 and 7 sort to 3, 7, 99 and become 0, 1 and 2.
            If ParameterDefinitionList.FirstOrDefault(Function(d) d.Rank = 99) IsNot Nothing Then
                For Each ParameterDefinition In ParameterDefinitionList
                    ParameterDefinition.Rank = ParameterDefinitionList.IndexOf(ParameterDefinition)
                Next
                Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sorts the shared list in place, so callers see the new order too. It then replaces the file
    ''' with a fresh data set holding every definition, with each source type stored by its integer
    ''' key.
    ''' </summary>
    Public Sub Save()
        Dim Settings As New ProjectSettings

        ParameterDefinitionList.Sort(Function(x, y) x.Rank.CompareTo(y.Rank))
        For Each ParameterDefinition As ParameterDefinition In ParameterDefinitionList
            Dim ParameterDefinitionRow As ProjectSettings.ProjectParameterDefinitionsRow = Settings.ProjectParameterDefinitions.NewProjectParameterDefinitionsRow
            ParameterDefinitionRow.Key = ParameterDefinition.Key
            ParameterDefinitionRow.DisplayName = ParameterDefinition.DisplayName
            ParameterDefinitionRow.Type = ParameterDefinition.ParameterType
            ParameterDefinitionRow.DefaultValue = ParameterDefinition.DefaultValue
            ParameterDefinitionRow.SourceType = ParameterDefinition.SourceType.Key
            ParameterDefinitionRow.Rank = ParameterDefinition.Rank
            ParameterDefinitionRow.SourceKey = ParameterDefinition.SourceKey
            Settings.ProjectParameterDefinitions.AddProjectParameterDefinitionsRow(ParameterDefinitionRow)
        Next

        Settings.WriteXml(FileName)
    End Sub

    ''' <summary>
    ''' Clearing first is needed because InitParameterDefinitions only appends.
    ''' </summary>
    Public Sub ReloadSettings()
        ParameterDefinitionList.Clear()
        InitParameterDefinitions()
    End Sub

    ''' <summary>
    ''' The old file name is computed before the path changes. Copying happens only when the new
    ''' folder has no settings file, so an existing file there takes precedence. A failed copy is
    ''' ignored, and the reload then finds no file and leaves the list empty.
    ''' </summary>
    Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath
        Dim OldSettingsFilename As String = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME)
        CommonSettingsPath = NewSettingsPath
        Dim NewSettingsFileName = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME)
        If File.Exists(OldSettingsFilename) AndAlso Not File.Exists(NewSettingsFileName) Then
            Try
                File.Copy(OldSettingsFilename, NewSettingsFileName)
            Catch ex As Exception
            End Try
        End If
        _FileName = NewSettingsFileName
        ReloadSettings()
    End Sub
End Class
End Namespace
