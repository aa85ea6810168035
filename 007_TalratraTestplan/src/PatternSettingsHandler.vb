' Keeps the pattern definitions in memory and reads and writes them as the XML file
' "Pattern.settings" in the common settings folder, through the typed PatternSettings dataset. A
' single shared instance is created on the first call to GetHandler, and its constructor loads the
' file at once. Loading skips rows that lack required columns. It attaches the condition, element
' and calculation rows belonging to each pattern, and resolves target value IDs against the value
' list for that pattern's object type. Save builds a new dataset from the current list, gives
' patterns consecutive IDs, links child rows by those IDs and overwrites the file.
Imports System.IO
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.TestStep

Public Class PatternSettingsHandler

    ''' <summary>
    ''' Shared instance handed out by GetHandler; it stays Nothing until the first call.
    ''' </summary>
    Private Shared mSettingsHandler As PatternSettingsHandler

    Private mSettingsFileName As String
    Private mPatternDefinitionList As List(Of PatternDefinitionInfo)

    ''' <summary>
    ''' The constructor is private, so instances come only from GetHandler. It needs SettingsHandler
    ''' to supply CommonSettingsPath, and it loads the file at once so the list is filled before any
    ''' caller sees it.
    ''' </summary>
    Private Sub New()
        mSettingsFileName = Path.Combine(SettingsHandler.GetHandler.CommonSettingsPath, "Pattern.settings")
        LoadSettings()
    End Sub


    ''' <summary>
    ''' Creates the instance on the first call and returns that same object afterwards, so the file
    ''' is read only once.
    ''' </summary>
    Public Shared Function GetHandler() As PatternSettingsHandler
        If mSettingsHandler Is Nothing Then
            mSettingsHandler = New PatternSettingsHandler
        End If
        Return mSettingsHandler
    End Function

    ''' <summary>
    ''' Returns the list object held by the handler, not a copy; changes made through it are what
    ''' Save writes.
    ''' </summary>
    Public ReadOnly Property PatternDefinitionList As List(Of PatternDefinitionInfo)
        Get
            Return mPatternDefinitionList
        End Get
    End Property

#Region "Load"

    Private Sub LoadSettings()
        Dim lSettings As PatternSettings
        ' The list is created before the existence check, so a missing file gives an empty list
        ' rather than Nothing.
        mPatternDefinitionList = New List(Of PatternDefinitionInfo)
        If File.Exists(mSettingsFileName) Then
            lSettings = New PatternSettings
            lSettings.ReadXml(mSettingsFileName)
            LoadPatternDefinitions(lSettings)
        End If
    End Sub

    ''' <summary>
    ''' A row missing Name or ObjectType is skipped together with all its child rows. The pattern is
    ''' added to the list before its children are loaded; the loaders fill it through the same
    ''' object reference.
    ''' </summary>
    Private Sub LoadPatternDefinitions(Settings As PatternSettings)
        Dim lPatternRow As PatternSettings.PatternDefinitionsRow
        Dim lPatternDefinitionInfo As PatternDefinitionInfo

        For Each lPatternRow In Settings.PatternDefinitions
            If lPatternRow.IsNameNull = False AndAlso lPatternRow.IsObjectTypeNull = False Then
                ' A null EndMarker becomes an empty string, so EndMarker is never Nothing after
                ' loading.
                Dim lMarker As String = ""
                If lPatternRow.IsEndMarkerNull = False Then
                    lMarker = lPatternRow.EndMarker
                End If
                ' ObjectType is stored as a number and is cast to EnumObjectType here.
                lPatternDefinitionInfo = New PatternDefinitionInfo(lPatternRow.Name, CType(lPatternRow.ObjectType, EnumObjectType), lMarker)
                mPatternDefinitionList.Add(lPatternDefinitionInfo)

                LoadPatternConditions(lPatternDefinitionInfo, lPatternRow)
                LoadPatternElements(lPatternDefinitionInfo, lPatternRow)
                LoadPatternCalculations(lPatternDefinitionInfo, lPatternRow)
            End If
        Next
    End Sub

    Private Sub LoadPatternConditions(Pattern As PatternDefinitionInfo, PatternRow As PatternSettings.PatternDefinitionsRow)
        Dim lConditionRow As PatternSettings.ConditionsRow
        Dim lConditionInfo As ConditionInfo

        ' Only the condition rows linked to this pattern row are visited.
        For Each lConditionRow In PatternRow.GetConditionsRows
            ' A condition needs its type, negate flag and value together; a row missing any of
            ' them is dropped.
            If lConditionRow.IsConditionTypeNull = False AndAlso lConditionRow.IsNegateNull = False AndAlso lConditionRow.IsValueNull = False Then
                lConditionInfo = New ConditionInfo
                ' The numeric condition type is turned into its shared ConditionTypeInfo through
                ' GetByType.
                lConditionInfo.Type = ConditionTypeInfo.GetByType(CType(lConditionRow.ConditionType, EnumConditionType))
                lConditionInfo.Value = lConditionRow.Value
                lConditionInfo.Negate = lConditionRow.Negate
                Pattern.Conditions.Add(lConditionInfo)
            End If
        Next
    End Sub

    Private Sub LoadPatternElements(Pattern As PatternDefinitionInfo, PatternRow As PatternSettings.PatternDefinitionsRow)
        Dim lElementRow As PatternSettings.ElementsRow
        Dim lElementInfo As PatternElementInfo
        Dim lValueList As New List(Of TestStepValueInfo)

        ' Only ChamferNote and HoleThreadNote get a value list. Any other object type keeps the
        ' empty list, so every target lookup below yields Nothing.
        Select Case Pattern.ObjectType
            Case EnumObjectType.ChamferNote
                lValueList = TestStepValueInfo.GetValueListByType(GetType(TestStepChamfer))
            Case EnumObjectType.HoleThreadNote
                lValueList = TestStepValueInfo.GetValueListByType(GetType(TestStepHole))
        End Select

        For Each lElementRow In PatternRow.GetElementsRows
            If lElementRow.IsPositionNull = False AndAlso lElementRow.IsNameNull = False AndAlso _
                    lElementRow.IsExportedNull = False AndAlso lElementRow.IsQuantityNull = False Then
                lElementInfo = New PatternElementInfo
                lElementInfo.Position = lElementRow.Position
                lElementInfo.Name = lElementRow.Name
                lElementInfo.Exported = lElementRow.Exported
                lElementInfo.Quantity = lElementRow.Quantity
                ' Length is the default whenever the DimensionClass column is null.
                lElementInfo.DimensionClass = CommonTolerances.EnumDimensionClass.Length
                ' Tolerance is optional; when it is null, the element keeps whatever default
                ' PatternElementInfo gives it.
                If lElementRow.IsToleranceNull = False Then
                    lElementInfo.Tolerance = lElementRow.Tolerance
                End If
                If lElementRow.IsDimensionClassNull = False Then
                    lElementInfo.DimensionClass = lElementRow.DimensionClass
                End If
                If lElementRow.IsTargetValueIDNull = False Then
                    ' FirstOrDefault returns Nothing when no value has this ID, and the element is
                    ' still kept, just without a target.
                    lElementInfo.TargetValue = lValueList.FirstOrDefault(Function(v) v.ID = lElementRow.TargetValueID)
                End If
                Pattern.Elements.Add(lElementInfo)
            End If
        Next
    End Sub

    Private Sub LoadPatternCalculations(Pattern As PatternDefinitionInfo, PatternRow As PatternSettings.PatternDefinitionsRow)
        Dim lCalculationRow As PatternSettings.CalculationsRow
        Dim lCalculationInfo As PatternCalculationInfo
        ' The value list is chosen the same way as for elements, so IDs resolve against the same
        ' set of values.
        Dim lValueList As New List(Of TestStepValueInfo)

        Select Case Pattern.ObjectType
            Case EnumObjectType.ChamferNote
                lValueList = TestStepValueInfo.GetValueListByType(GetType(TestStepChamfer))
            Case EnumObjectType.HoleThreadNote
                lValueList = TestStepValueInfo.GetValueListByType(GetType(TestStepHole))
        End Select

        For Each lCalculationRow In PatternRow.GetCalculationsRows
            ' Only Name and ValuePattern are required. Each of the four other patterns is copied
            ' only when present.
            If lCalculationRow.IsNameNull = False AndAlso lCalculationRow.IsValuePatternNull = False Then
                lCalculationInfo = New PatternCalculationInfo
                lCalculationInfo.Name = lCalculationRow.Name
                lCalculationInfo.ValuePattern = lCalculationRow.ValuePattern
                If lCalculationRow.IsISOPatternNull = False Then
                    lCalculationInfo.ISOPattern = lCalculationRow.ISOPattern
                End If
                If lCalculationRow.IsLowerTolerancePatternNull = False Then
                    lCalculationInfo.LowerTolerancePattern = lCalculationRow.LowerTolerancePattern
                End If
                If lCalculationRow.IsUpperTolerancePatternNull = False Then
                    lCalculationInfo.UpperTolerancePattern = lCalculationRow.UpperTolerancePattern
                End If
                If lCalculationRow.IsPrecisionPatternNull = False Then
                    lCalculationInfo.PrecisionPattern = lCalculationRow.PrecisionPattern
                End If

                ' FixedValue is read only when a TargetValueID exists. A fixed value without a
                ' target ID is ignored.
                If lCalculationRow.IsTargetValueIDNull = False Then
                    lCalculationInfo.TargetValue = lValueList.FirstOrDefault(Function(v) v.ID = lCalculationRow.TargetValueID)
                    If lCalculationRow.IsFixedValueNull = False Then
                        ' When the target property is an enum, the stored value is converted with
                        ' CInt so FixedValue holds an integer. If the target was not found, the
                        ' stored value is kept unconverted.
                        If lCalculationInfo.TargetValue IsNot Nothing AndAlso lCalculationInfo.TargetValue.ValueProperty.PropertyType.IsEnum = True Then
                            lCalculationInfo.FixedValue = CInt(lCalculationRow.FixedValue)
                        Else
                            lCalculationInfo.FixedValue = lCalculationRow.FixedValue
                        End If

                    End If
                End If

                Pattern.Calculations.Add(lCalculationInfo)
            End If
        Next
    End Sub

#End Region

#Region "Save"
    ''' <summary>
    ''' Save never merges with the existing file. It builds a new dataset from the in-memory list
    ''' and overwrites the file, so anything not in the list is lost.
    ''' </summary>
    Public Sub Save()
        Dim lSettings As PatternSettings

        lSettings = New PatternSettings
        SavePatternDefinitions(lSettings)

        ' Writes to the same path the constructor loaded from.
        lSettings.WriteXml(mSettingsFileName)
    End Sub

    Private Sub SavePatternDefinitions(Settings As PatternSettings)
        Dim lPatternRow As PatternSettings.PatternDefinitionsRow
        Dim lPatternDefinitionInfo As PatternDefinitionInfo
        Dim lPatternId As Integer
        ' IDs run 1 to n in list order; for example, the third pattern gets 3. They are not kept
        ' on PatternDefinitionInfo, so they are assigned afresh on every save.
        lPatternId = 0
        For Each lPatternDefinitionInfo In mPatternDefinitionList
            lPatternId += 1
            lPatternRow = Settings.PatternDefinitions.NewPatternDefinitionsRow
            lPatternRow.PatternId = lPatternId
            lPatternRow.Name = lPatternDefinitionInfo.Name
            lPatternRow.EndMarker = lPatternDefinitionInfo.EndMarker
            lPatternRow.ObjectType = lPatternDefinitionInfo.ObjectType
            Settings.PatternDefinitions.AddPatternDefinitionsRow(lPatternRow)

            ' Child rows carry the same PatternId as the parent row, which is how loading finds
            ' them again.
            SavePatternConditions(lPatternDefinitionInfo, lPatternId, Settings)
            SavePatternElements(lPatternDefinitionInfo, lPatternId, Settings)
            SavePatternCalculations(lPatternDefinitionInfo, lPatternId, Settings)
        Next
    End Sub

    Private Sub SavePatternConditions(Pattern As PatternDefinitionInfo, PatternId As Integer, Settings As PatternSettings)
        Dim lConditionRow As PatternSettings.ConditionsRow
        Dim lConditionInfo As ConditionInfo

        For Each lConditionInfo In Pattern.Conditions
            lConditionRow = Settings.Conditions.NewConditionsRow
            lConditionRow.PatternId = PatternId
            lConditionRow.ConditionType = lConditionInfo.Type.ConditionType
            lConditionRow.Value = lConditionInfo.Value
            lConditionRow.Negate = lConditionInfo.Negate
            Settings.Conditions.AddConditionsRow(lConditionRow)
        Next
    End Sub

    Private Sub SavePatternElements(Pattern As PatternDefinitionInfo, PatternId As Integer, Settings As PatternSettings)
        Dim lElementRow As PatternSettings.ElementsRow
        Dim lElementInfo As PatternElementInfo

        For Each lElementInfo In Pattern.Elements
            lElementRow = Settings.Elements.NewElementsRow
            lElementRow.PatternId = PatternId
            lElementRow.Position = lElementInfo.Position
            lElementRow.Name = lElementInfo.Name
            lElementRow.Exported = lElementInfo.Exported
            lElementRow.Quantity = lElementInfo.Quantity
            ' Tolerance and DimensionClass are written every time, so after a save the Length
            ' default used by loading applies only to files that lack these values.
            lElementRow.Tolerance = lElementInfo.Tolerance
            lElementRow.DimensionClass = lElementInfo.DimensionClass
            ' Without a target the TargetValueID column stays null, and loading then leaves
            ' TargetValue unset.
            If lElementInfo.TargetValue IsNot Nothing Then
                lElementRow.TargetValueID = lElementInfo.TargetValue.ID
            End If
            Settings.Elements.AddElementsRow(lElementRow)
        Next
    End Sub

    Private Sub SavePatternCalculations(Pattern As PatternDefinitionInfo, PatternId As Integer, Settings As PatternSettings)
        Dim lCalculationRow As PatternSettings.CalculationsRow
        Dim lCalculationInfo As PatternCalculationInfo

        For Each lCalculationInfo In Pattern.Calculations
            lCalculationRow = Settings.Calculations.NewCalculationsRow
            lCalculationRow.PatternId = PatternId
            lCalculationRow.Name = lCalculationInfo.Name
            lCalculationRow.ValuePattern = lCalculationInfo.ValuePattern
            lCalculationRow.ISOPattern = lCalculationInfo.ISOPattern
            lCalculationRow.LowerTolerancePattern = lCalculationInfo.LowerTolerancePattern
            lCalculationRow.UpperTolerancePattern = lCalculationInfo.UpperTolerancePattern
            lCalculationRow.PrecisionPattern = lCalculationInfo.PrecisionPattern
            If lCalculationInfo.TargetValue IsNot Nothing Then
                lCalculationRow.TargetValueID = lCalculationInfo.TargetValue.ID
                ' FixedValue is written only when the target has a DisplayTypeHelper. Otherwise
                ' the column stays null, and the next load leaves FixedValue unset even though a
                ' target ID is stored.
                If lCalculationInfo.TargetValue.DisplayTypeHelper IsNot Nothing Then
                    If lCalculationInfo.TargetValue.ValueProperty.PropertyType.IsEnum = True Then
                        ' Enum values are stored as their integer value, matching the CInt
                        ' conversion done when loading.
                        lCalculationRow.FixedValue = CInt(lCalculationInfo.FixedValue)
                    Else
                        lCalculationRow.FixedValue = lCalculationInfo.FixedValue
                    End If
                End If
            End If
            Settings.Calculations.AddCalculationsRow(lCalculationRow)
        Next
    End Sub

#End Region
End Class
