' Loads property definitions and their list values from an XML settings file under the common
' settings path into PropertyDefinitions, and Save writes them back. The constructor only reads a
' file that already exists. ReloadSettings and UpdateCommonSettingsPath clear the list and load
' again, first copying a default file from the installation path if the settings file is missing.
' Definitions and their list values are ordered by Rank after loading, and definitions are sorted
' again before saving.
Imports System.IO
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Properties
  ''' <summary>
  ''' Class to load Properties out of xml files.
  ''' </summary>
  Public Class SettingsHandler
    Implements ICustomSettingsHandler

    Public Const SETTINGSHANDLER_NAME As String = "PropertiesSettingsHandler"
    Private Const SETTINGS_FILENAME As String = "Properties.settings"
    Private Const DEFAULT_SETTINGS_FILENAME As String = "properties.settings.xml"

    Private _CommonSettingsPath As String
    Public Property CommonSettingsPath As String
      Get
        Return _CommonSettingsPath
      End Get
      Set(value As String)
        _CommonSettingsPath = value
      End Set
    End Property

    Private _InstallationPath As String
    Public Property InstallationPath As String
      Get
        Return _InstallationPath
      End Get
      Set(value As String)
        _InstallationPath = value
      End Set
    End Property

    Private _FileName As String
    Public ReadOnly Property FileName As String
      Get
        Return _FileName
      End Get
    End Property

    Public Sub New(CommonSettingsPath As String, InstallationPath As String)
      Me.InstallationPath = InstallationPath
      Me.CommonSettingsPath = CommonSettingsPath

      _FileName = Path.Combine(Me.CommonSettingsPath, SETTINGS_FILENAME)
      ' False skips creating the directory and copying the defaults, so when no settings file
      ' exists PropertyDefinitions stays empty.
      InitPropertyDefinitions(False)
    End Sub

    Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath
      Dim oldSettingsFile As String = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME)
      CommonSettingsPath = NewSettingsPath

      Dim newSettingsFile As String = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME)

      ' A file already at the new location is kept, not overwritten; a failed copy is ignored, and
      ' the reload then falls back to the default file.
      If File.Exists(oldSettingsFile) AndAlso Not File.Exists(newSettingsFile) Then
        Try
          File.Copy(oldSettingsFile, newSettingsFile)
        Catch ex As Exception

        End Try
      End If

      _FileName = newSettingsFile
      ReloadSettings()
    End Sub

    Public Sub ReloadSettings()
      ' Clearing first keeps a reload from adding a second copy of definitions that are already
      ' held.
      PropertyDefinitions.Clear()
      InitPropertyDefinitions(True)
    End Sub

    Private Sub InitPropertyDefinitions(InitDefaults As Boolean)
      ' Defaults are copied only when requested and no settings file exists, so an existing
      ' settings file is not replaced by them.
      If InitDefaults And Not File.Exists(FileName) Then
        If Not Directory.Exists(CommonSettingsPath) Then
          Try
            Directory.CreateDirectory(CommonSettingsPath)
          Catch ex As Exception
            ' If the directory cannot be created or the default cannot be copied, loading stops
            ' and PropertyDefinitions stays as it was, which is empty after ReloadSettings.
            Exit Sub
          End Try
        End If

        Dim defaultSettingsFile As String = Path.Combine(InstallationPath, DEFAULT_SETTINGS_FILENAME)

        If File.Exists(defaultSettingsFile) Then
          Try
            File.Copy(defaultSettingsFile, FileName, True)
          Catch ex As Exception
            Exit Sub
          End Try
        End If
      End If

      If File.Exists(FileName) Then
        Dim [set] As New PropertySettings
        [set].ReadXml(FileName)

        For Each row As PropertySettings.PropertyDefinitionsRow In [set].PropertyDefinitions
          ' Rows lacking ID, DisplayName or PropertyType are skipped together with their list
          ' values. TestStepType, Rank and CalculationName are optional and keep the constructor
          ' defaults when null.
          If Not row.IsIDNull AndAlso Not row.IsDisplayNameNull AndAlso Not row.IsPropertyTypeNull Then
            Dim propDef As New PropertyDefinition With {
              .Id = row.ID,
              .DisplayName = row.DisplayName,
              .PropertyType = row.PropertyType
            }
            If Not row.IsTestStepTypeNull Then propDef.TestStepType = CInt(row.TestStepType)
            If Not row.IsRankNull Then propDef.Rank = row.Rank
            If Not row.IsCalculationNameNull Then propDef.CalculationName = row.CalculationName
            PropertyDefinitions.Add(propDef)

            For Each listVal As PropertySettings.ListValueDefinitionsRow In row.GetListValueDefinitionsRows()
              ' A list value row needs ID, DisplayText and IsUndefinedValue to be used; a missing
              ' Rank stays 0.
              If Not listVal.IsIDNull AndAlso Not listVal.IsDisplayTextNull AndAlso Not listVal.IsIsUndefinedValueNull Then
                Dim listDef As New ListValueDefinition With {
                  .Id = listVal.ID,
                  .DisplayName = listVal.DisplayText,
                  .IsUndefinedValue = listVal.IsUndefinedValue
                }
                If Not listVal.IsRankNull Then listDef.Rank = listVal.Rank

                propDef.ListValues.Add(listDef)
              End If
            Next

            ' Ranks 3, 1, 2 load as 1, 2, 3. List.Sort is not stable, so values with equal ranks
            ' may come out in any order.
            propDef.ListValues.Sort(Function(a, b) a.Rank.CompareTo(b.Rank))
          End If
        Next

        PropertyDefinitions.Sort(Function(a, b) a.Rank.CompareTo(b.Rank))
      End If
    End Sub

    Public Sub Save()
      Dim propSet As New PropertySettings

      ' This also reorders the live PropertyDefinitions list, so callers see the saved order
      ' afterwards; list values are written in their current order.
      PropertyDefinitions.Sort(Function(a, b) a.Rank.CompareTo(b.Rank))

      For Each propDef As PropertyDefinition In PropertyDefinitions
        Dim propertyRow As PropertySettings.PropertyDefinitionsRow = propSet.PropertyDefinitions.NewPropertyDefinitionsRow

        propertyRow.ID = propDef.Id
        propertyRow.DisplayName = propDef.DisplayName
        propertyRow.PropertyType = CInt(propDef.PropertyType)
        propertyRow.TestStepType = CInt(propDef.TestStepType)
        propertyRow.Rank = propDef.Rank
        propertyRow.CalculationName = propDef.CalculationName
        propSet.PropertyDefinitions.AddPropertyDefinitionsRow(propertyRow)

        For Each listVal As ListValueDefinition In propDef.ListValues
          Dim listValRow As PropertySettings.ListValueDefinitionsRow = propSet.ListValueDefinitions.NewListValueDefinitionsRow

          listValRow.ID = listVal.Id
          listValRow.DisplayText = listVal.DisplayName
          listValRow.IsUndefinedValue = listVal.IsUndefinedValue
          ' PropertyID ties each list value row to the row of its property.
          listValRow.PropertyID = propDef.Id
          listValRow.Rank = listVal.Rank

          propSet.ListValueDefinitions.AddListValueDefinitionsRow(listValRow)
        Next
      Next

      ' WriteXml replaces the whole file, so it then holds only the definitions currently in
      ' memory.
      propSet.WriteXml(FileName)
    End Sub

    Private _PropertyDefinitions As New List(Of PropertyDefinition)
    Public ReadOnly Property PropertyDefinitions As List(Of PropertyDefinition)
      Get
        Return _PropertyDefinitions
      End Get
    End Property

    Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
      Get
        Return SETTINGSHANDLER_NAME
      End Get
    End Property
  End Class
End Namespace
