' Loads common tolerance classes and sets from a built-in defaults file beside the running
' assembly and from an optional user file under CommonSettingsPath, and writes user changes back.
' Construction and ReloadSettings both read the two files through InitCommonTolerances, filling
' one class list and two set caches keyed by set ID, one cache per file. Each save or delete
' method rereads the whole user file into a CommonToleranceSettings dataset, edits its rows,
' updates the in-memory collections and writes the file again, so the defaults file is never
' modified. UpdateCommonSettingsPath carries the user file to a new folder before reloading.
Imports System.IO
Imports System.Reflection
Imports Talratra.Testplan.Common.Settings
Imports Talratra.Testplan.Common.Units

Namespace Talratra.Testplan.Common.CommonTolerances
	Public Class SettingsHandler
        Implements ICustomSettingsHandler

        Public Const SETTINGSHANDLER_NAME As String = "CommonToleranceSettingsHandler"

        ''' <summary>
        ''' Read from the folder of the executing assembly and never written.
        ''' </summary>
        Private Const TOLERANCES_DEFAULTSETTINGS_FILENAME As String = "CommonTolerance.Settings.xml"
        ''' <summary>
        ''' Lives in CommonSettingsPath and is the only file the save and delete methods write.
        ''' </summary>
        Private Const TOLERANCES_USERSETTINGS_FILENAME As String = "CommonTolerance.settings"

        Private mInstallationPath As String

        ''' <summary>
        ''' Holds classes from both files; each ClassInfo keeps its BuildIn flag, which
        ''' DeleteCommonToleranceSet checks so that it only touches user classes.
        ''' </summary>
        Private mCommonToleranceClassList As New List(Of ClassInfo)
        ''' <summary>
        ''' Sets from the defaults file and from the user file are kept apart, so
        ''' CommonTolerancesSets can list built-in sets before user sets.
        ''' </summary>
        Private mToleranceSetBuildInCache As New Dictionary(Of Integer, SetInfo)
        Private mToleranceSetUserCache As New Dictionary(Of Integer, SetInfo)

        ''' <summary>
        ''' CommonSettingsPath must be assigned before InitCommonTolerances runs, because the user
        ''' file path is derived from it.
        ''' </summary>
        Public Sub New(CommonSettingsPath As String, InstallationPath As String)
            Me.CommonSettingsPath = CommonSettingsPath
            mInstallationPath = InstallationPath

            InitCommonTolerances()
        End Sub

        Public Property CommonSettingsPath As String

        Public ReadOnly Property CommonToleranceClasses As List(Of ClassInfo)
            Get
                Return mCommonToleranceClassList
            End Get
        End Property

        ''' <summary>
        ''' Builds a new list on each call, so adding to or removing from the result leaves the
        ''' caches unchanged.
        ''' </summary>
        Public ReadOnly Property CommonTolerancesSets As List(Of SetInfo)
            Get
                Dim ret As New List(Of SetInfo)
                ret.AddRange(mToleranceSetBuildInCache.Values.ToList)
                ret.AddRange(mToleranceSetUserCache.Values.ToList)
                Return ret
            End Get
        End Property

        Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
            Get
                Return SETTINGSHANDLER_NAME
            End Get
        End Property

#Region "Init"

        Private Sub InitCommonTolerances()
            ' The defaults are loaded before the user file. Each call gets its own cache, so set
            ' IDs from the two files never meet in one dictionary.
            Dim FileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
            FileName = Path.Combine(FileName, TOLERANCES_DEFAULTSETTINGS_FILENAME)
            InitCommonTolerances(FileName, True, mToleranceSetBuildInCache)

            FileName = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME)
            InitCommonTolerances(FileName, False, mToleranceSetUserCache)
        End Sub

        Private Sub InitCommonTolerances(FileName As String, BuildIn As Boolean, ToleranceSetCache As Dictionary(Of Integer, SetInfo))
            ' A missing file is not an error: nothing is added and the caches stay as they are.
            If File.Exists(FileName) Then
                Dim xmlSettings As New CommonToleranceSettings()
                xmlSettings.ReadXml(FileName)

                ' Sets must be cached before classes are read, because linking a class to its sets
                ' looks them up in this same cache.
                InitCommonToleranceSets(xmlSettings, BuildIn, ToleranceSetCache)

                For Each rowClass In xmlSettings.ToleranceClass
                    Dim ClassName = ""
                    If Not rowClass.IsNameNull Then
                        ClassName = Trim(rowClass.Name)
                    End If
                    ' A class whose name is null or only spaces is skipped, together with all of
                    ' its set links.
                    If ClassName <> "" Then
                        Dim ClassInfo = New ClassInfo(rowClass.ID, ClassName, BuildIn)
                        mCommonToleranceClassList.Add(ClassInfo)

                        ' Because this file's cache is passed, a class can only link to sets
                        ' defined in the same file; link rows naming any other ID are dropped
                        ' silently.
                        InitCommonToleranceSets(rowClass, ClassInfo, ToleranceSetCache)
                    End If

                Next
            End If
        End Sub

        Private Sub InitCommonToleranceSets(ToleranceSettings As CommonToleranceSettings, BuiltIn As Boolean, ToleranceSetCache As Dictionary(Of Integer, SetInfo))
            For Each rowSet In ToleranceSettings.ToleranceSet
                ' A set row needs a name, a dimension class and a set type, and rows lacking any
                ' of them are skipped. An unknown dimension class name becomes LENGTH through the
                ' lookup's fallback.
                If Not rowSet.IsNameNull And Not rowSet.IsDimensionClassNull And Not rowSet.IsSetTypeNull Then
                    Dim SetInfo = New SetInfo(rowSet.ID, rowSet.Name, DimensionClassInfo.GetDimensionClassByInternalName(rowSet.DimensionClass), Nothing, DefinitionType.GetDefinitionTypeByInternalName(rowSet.SetType), BuiltIn)

                    ' Da Settings später jemand evtl. von Hand ändern könnte, hier nochmal prüfen ob die Unit gültig ist oder nicht...
                    Dim ValidUnit As Unit = Nothing
                    If Not rowSet.IsUnitNull Then
                        ValidUnit = Unit.GetByUnit(rowSet.Unit)
                    End If
                    ' When the unit is missing or GetByUnit yields Nothing, the unit is chosen
                    ' from the dimension class: degrees for Angle and millimetres for every other
                    ' class.
                    If ValidUnit Is Nothing Then
                        Select Case SetInfo.DimensionClass.Type
                            Case EnumDimensionClass.Angle
                                ValidUnit = Unit.GetByUnit("°")
                            Case Else
                                ValidUnit = Unit.GetByUnit("mm")
                        End Select
                    End If
                    SetInfo.Unit = ValidUnit

                    InitCommonToleranceRows(rowSet, SetInfo)
                    ' Dictionary.Add throws if the same set ID appears twice in one file, which
                    ' stops the loading of the rest of that file.
                    ToleranceSetCache.Add(rowSet.ID, SetInfo)
                End If
            Next
        End Sub

        Private Sub InitCommonToleranceSets(ClassRow As CommonToleranceSettings.ToleranceClassRow, ClassInfo As ClassInfo, ToleranceSetCache As Dictionary(Of Integer, SetInfo))
            For Each RowClass2Set In ClassRow.GetClassToSetRows
                Dim ToleranceSet As SetInfo = Nothing
                If ToleranceSetCache.TryGetValue(RowClass2Set.SetID, ToleranceSet) Then
                    ClassInfo.Sets.Add(ToleranceSet)
                End If
            Next
        End Sub

        Private Sub InitCommonToleranceRows(SetRow As CommonToleranceSettings.ToleranceSetRow, SetInfo As SetInfo)
            ' Only the detail rows that match the set's definition type are read; rows of the
            ' other kind stay in the file but never reach SetInfo.
            Select Case SetInfo.DefinitionType.Type
                Case EnumSetDefinitionType.TableBased
                    For Each RowTableSet In SetRow.GetTableSetRowRows
                        If Not RowTableSet.IsDeviationNull And Not RowTableSet.IsMaxValueNull And Not RowTableSet.IsMinValueNull Then
                            ' The file stores one deviation per table row, which is loaded as a
                            ' symmetric band: a stored 0.05 for the range 6 to 30 gives a lower
                            ' deviation of -0.05 and an upper deviation of +0.05.
                            Dim RowInfo = New TableRowInfo(RowTableSet.MinValue, RowTableSet.MaxValue, -RowTableSet.Deviation, RowTableSet.Deviation)
                            SetInfo.TableRows.Add(RowInfo)
                        End If
                    Next
                Case EnumSetDefinitionType.PrecisionBased
                    For Each RowPrecisionSet In SetRow.GetPrecisionSetRowRows
                        If Not RowPrecisionSet.IsDeviationNull And Not RowPrecisionSet.IsPrecisionNull Then
                            Dim RowInfo = New PrecisionRowInfo(RowPrecisionSet.Precision, RowPrecisionSet.Deviation)
                            SetInfo.PrecisionRows.Add(RowInfo)
                        End If
                    Next
            End Select
        End Sub

#End Region

#Region "User settings"

        ''' <summary>
        ''' Returns an empty dataset when the user file does not exist yet, so the first save
        ''' creates the file from scratch.
        ''' </summary>
        Private Function ReadCustomToleranceSettings() As CommonToleranceSettings
            Dim xmlSettings As New CommonToleranceSettings
            Dim FileName As String = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME)
            If File.Exists(FileName) Then
                xmlSettings.ReadXml(FileName)
            End If
            Return xmlSettings
        End Function

        Private Sub WriteCustomToleranceSettings(Settings As CommonToleranceSettings)
            Dim FileName As String = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME)
            Settings.WriteXml(FileName)
        End Sub

#End Region

        Public Sub SaveCommonToleranceSet(SetInfo As SetInfo)
            Dim SettingsDB = ReadCustomToleranceSettings()
            ' Only the user file is searched, so a set whose ID is not stored there is treated as
            ' new and given a user-file ID.
            Dim ToleranceSet = SettingsDB.ToleranceSet.FindByID(SetInfo.ID)
            If ToleranceSet Is Nothing Then
                ToleranceSet = SettingsDB.ToleranceSet.NewToleranceSetRow
                ' The new ID is one above the highest ID in the user table: with existing IDs 3
                ' and 7 the set gets 8. The ID is written back to SetInfo before the detail rows
                ' below use it.
                ToleranceSet.ID = CInt(SettingsDB.ToleranceSet.Max(Function(r) r("ID")) + 1)
                SettingsDB.ToleranceSet.AddToleranceSetRow(ToleranceSet)

                SetInfo.ID = ToleranceSet.ID
                ' Only new sets are added to the user cache here; an existing cache entry is left
                ' as it is.
                mToleranceSetUserCache.Add(SetInfo.ID, SetInfo)
            End If

            ToleranceSet.Name = SetInfo.Name
            ToleranceSet.SetType = SetInfo.DefinitionType.InternalName
            ToleranceSet.DimensionClass = SetInfo.DimensionClass.InternalName
            ToleranceSet.Unit = SetInfo.Unit.Unit

            ' Existing detail rows of both kinds are removed first, so switching a set between a
            ' table and a precision definition leaves no stale rows of the old kind.
            For Each row In ToleranceSet.GetPrecisionSetRowRows
                row.Delete()
            Next
            For Each row In ToleranceSet.GetTableSetRowRows
                row.Delete()
            Next

            Select Case SetInfo.DefinitionType.Type
                Case EnumSetDefinitionType.TableBased
                    For Each item In SetInfo.TableRows
                        Dim row = SettingsDB.TableSetRow.NewTableSetRowRow
                        row.SetID = SetInfo.ID
                        row.MinValue = item.MinValue
                        row.MaxValue = item.MaxValue
                        ' Only UpperDeviation is stored, and LowerDeviation is rebuilt as its
                        ' negative on the next load, so a band of -0.02/+0.05 comes back as
                        ' -0.05/+0.05.
                        row.Deviation = item.UpperDeviation
                        SettingsDB.TableSetRow.AddTableSetRowRow(row)
                    Next

                Case EnumSetDefinitionType.PrecisionBased
                    For Each item In SetInfo.PrecisionRows
                        Dim row = SettingsDB.PrecisionSetRow.NewPrecisionSetRowRow
                        row.SetID = SetInfo.ID
                        row.Precision = item.Precision
                        row.Deviation = item.Deviation
                        SettingsDB.PrecisionSetRow.AddPrecisionSetRowRow(row)
                    Next

            End Select

            WriteCustomToleranceSettings(SettingsDB)
        End Sub

        Public Sub DeleteCommonToleranceSet(SetInfo As SetInfo)
            Dim SettingsDB = ReadCustomToleranceSettings()
            Dim ToleranceSet = SettingsDB.ToleranceSet.FindByID(SetInfo.ID)
            ' If the set has no row in the user file, the file content is left as it was, though
            ' the file is still rewritten below.
            If ToleranceSet IsNot Nothing Then
                For Each Item In ToleranceSet.GetPrecisionSetRowRows
                    Item.Delete()
                Next
                For Each Item In ToleranceSet.GetTableSetRowRows
                    Item.Delete()
                Next
                For Each Item In ToleranceSet.GetClassToSetRows
                    ' Class IDs can repeat between the two files, so built-in classes are filtered
                    ' out and only the user class loses the set in memory before its link row is
                    ' deleted.
                    Dim UserClass = mCommonToleranceClassList.Where(Function(c) Not c.BuildIn And c.ID = Item.ClassID).FirstOrDefault
                    If UserClass IsNot Nothing Then UserClass.Sets.Remove(SetInfo)
                    Item.Delete()
                Next
                ToleranceSet.Delete()
                mToleranceSetUserCache.Remove(SetInfo.ID)
            End If

            WriteCustomToleranceSettings(SettingsDB)
        End Sub

        Public Sub SaveCommonToleranceClass(ClassInfo As ClassInfo)
            Dim SettingsDB = ReadCustomToleranceSettings()
            Dim ToleranceClass = SettingsDB.ToleranceClass.FindByID(ClassInfo.ID)
            If ToleranceClass Is Nothing Then
                ToleranceClass = SettingsDB.ToleranceClass.NewToleranceClassRow
                ' New class IDs follow the same scheme as sets: one above the highest class ID in
                ' the user file.
                ToleranceClass.ID = CInt(SettingsDB.ToleranceClass.Max(Function(r) r("ID")) + 1)
                SettingsDB.ToleranceClass.AddToleranceClassRow(ToleranceClass)

                ClassInfo.ID = ToleranceClass.ID
                mCommonToleranceClassList.Add(ClassInfo)
            End If
            ToleranceClass.Name = ClassInfo.Name
            ' Link rows are rebuilt from ClassInfo.Sets, so after saving, the stored links match
            ' the in-memory list.
            For Each item In ToleranceClass.GetClassToSetRows
                item.Delete()
            Next
            For Each ToleranceSet In ClassInfo.Sets
                Dim ClassSetRelation = SettingsDB.ClassToSet.NewClassToSetRow
                ClassSetRelation.ClassID = ClassInfo.ID
                ClassSetRelation.SetID = ToleranceSet.ID
                SettingsDB.ClassToSet.AddClassToSetRow(ClassSetRelation)
            Next

            WriteCustomToleranceSettings(SettingsDB)
        End Sub

        ''' <summary>
        ''' The class is removed from the in-memory list even when the user file has no row for it,
        ''' and the sets it linked stay in place.
        ''' </summary>
        Public Sub DeleteCommonToleranceClass(ClassInfo As ClassInfo)
            Dim SettingsDB = ReadCustomToleranceSettings()
            Dim ToleranceClass = SettingsDB.ToleranceClass.FindByID(ClassInfo.ID)
            If ToleranceClass IsNot Nothing Then
                For Each item In ToleranceClass.GetClassToSetRows
                    item.Delete()
                Next
                ToleranceClass.Delete()
            End If

            mCommonToleranceClassList.Remove(ClassInfo)

            WriteCustomToleranceSettings(SettingsDB)
        End Sub

        ''' <summary>
        ''' New collections replace the old ones instead of being cleared, so a list obtained
        ''' earlier from CommonToleranceClasses keeps its old contents.
        ''' </summary>
        Public Sub ReloadSettings()

            'Liste der Klassen und deren Daten aufbauen
            mCommonToleranceClassList = New List(Of ClassInfo)
            mToleranceSetBuildInCache = New Dictionary(Of Integer, SetInfo)
            mToleranceSetUserCache = New Dictionary(Of Integer, SetInfo)
            InitCommonTolerances()
        End Sub

        Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath
            ' The old path must be computed before CommonSettingsPath changes.
            Dim OldToleranceUserSettingsFilename As String = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME)
            CommonSettingsPath = NewSettingsPath

            Dim NewToleranceUserSettingsFilename As String = Path.Combine(CommonSettingsPath, TOLERANCES_USERSETTINGS_FILENAME)
            ' The user file is copied only when the new folder has none, so a file already there
            ' wins. A failed copy is ignored and the reload still runs, loading whatever the new
            ' folder holds.
            If File.Exists(OldToleranceUserSettingsFilename) AndAlso Not File.Exists(NewToleranceUserSettingsFilename) Then
                Try
                    File.Copy(OldToleranceUserSettingsFilename, NewToleranceUserSettingsFilename)
                Catch ex As Exception
                End Try
            End If

            ReloadSettings()
        End Sub
    End Class
End Namespace
