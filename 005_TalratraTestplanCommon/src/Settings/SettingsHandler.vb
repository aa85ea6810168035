' Reads and writes named setting values in two XML-backed stores. The custom store is loaded at
' construction from a file in the application data folder. The common store gets its folder later,
' from InitCommonSettings or UpdateCommonSettingsPath, and common getters and setters need one of
' those to run first, because until then mCommonSettings is Nothing. Getters look up a row by name
' and return the caller's default when the row is missing or its text does not parse. Setters find
' or add a row, store the value as text and write the whole store back to its file straight away.
Option Strict On
Option Explicit On
Imports System.IO
Imports Talratra.Testplan.Common.JALNENOR

Namespace Talratra.Testplan.Common.Settings
Public Class SettingsHandler
    Implements ICustomSettingsHandler

    ''' <summary>
    ''' Returned by the Name property to identify this handler.
    ''' </summary>
    Public Const SETTINGSHANDLER_NAME As String = "CommonSettingsHandler"

    ''' <summary>
    ''' Both file names are joined to a folder on every call, so changing the folder property
    ''' redirects later reads and saves.
    ''' </summary>
    Private Const CUSTOMSETTINGS_FILENAME As String = "CustomApplication.settings"
    Private Const COMMONSETTINGS_FILENAME As String = "CommonApplication.settings"

    ''' <summary>
    ''' Created in the constructor and never Nothing afterwards.
    ''' </summary>
    Private mCustomSettings As SettingsStore
    ''' <summary>
    ''' Stays Nothing until InitCommonSettings or UpdateCommonSettingsPath assigns a store.
    ''' </summary>
    Private mCommonSettings As SettingsStore

    Public Property CommonSettingsPath As String
    Public Property ApplicationDataPath As String

    ''' <summary>
    ''' ApplicationDataPath must be set before InitCustomSettings, because the custom file name is
    ''' built from it.
    ''' </summary>
    Sub New(ApplicationDataPath As String)
        Me.ApplicationDataPath = ApplicationDataPath
        InitCustomSettings()
    End Sub

    Function CustomSettingsFileName() As String
        ' For example, a folder of C:\Data gives C:\Data\CustomApplication.settings.
        Return Path.Combine(ApplicationDataPath, CUSTOMSETTINGS_FILENAME)
    End Function

    Function CommonSettingsFileName() As String
        ' Uses the current CommonSettingsPath, so the result follows each call of
        ' InitCommonSettings or UpdateCommonSettingsPath.
        Return Path.Combine(CommonSettingsPath, COMMONSETTINGS_FILENAME)
    End Function

    Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
        Get
            Return SETTINGSHANDLER_NAME
        End Get
    End Property

    ''' <summary>
    ''' A missing file leaves an empty store, and the file is created on the first set. ReadXml
    ''' errors are not caught here, so they surface from the constructor.
    ''' </summary>
    Private Sub InitCustomSettings()
        mCustomSettings = New SettingsStore
        If File.Exists(CustomSettingsFileName()) Then
            mCustomSettings.ReadXml(CustomSettingsFileName)
        End If
    End Sub

    Sub InitCommonSettings(CommonSettingsPath As String, DefaultSettingsFile As String)
        ' Set first because CommonSettingsFileName reads it in the checks below.
        Me.CommonSettingsPath = CommonSettingsPath
        mCommonSettings = New SettingsStore
        ' Seeds the common file from the default file only when no common file exists yet. A
        ' failed copy is ignored, and the store then loads whatever file is present or stays
        ' empty.
        If Not File.Exists(CommonSettingsFileName) AndAlso Not String.IsNullOrEmpty(DefaultSettingsFile) AndAlso File.Exists(DefaultSettingsFile) Then
            Try
                File.Copy(DefaultSettingsFile, CommonSettingsFileName)
            Catch ex As Exception
            End Try
        End If

        If File.Exists(CommonSettingsFileName) Then
            mCommonSettings.ReadXml(CommonSettingsFileName)
        End If
    End Sub

    Public Function GetCustomStringValue(Name As String, DefaultValue As String) As String
        Return GetStringValue(Name, DefaultValue, mCustomSettings)
    End Function

    Public Function GetCommonStringValue(Name As String, DefaultValue As String) As String
        Return GetStringValue(Name, DefaultValue, mCommonSettings)
    End Function

    Private Function GetStringValue(Name As String, DefaultValue As String, SettingsStore As SettingsStore) As String
        ' A found row's text is returned as is, even when it is empty. Rows with a null value
        ' never come back from GetValueRow, so the result is null only if the default is.
        Dim value As String = DefaultValue
        Dim valuesRow = GetValueRow(Name, SettingsStore)
        If valuesRow IsNot Nothing Then
            value = valuesRow.Value
        End If
        Return value
    End Function

    Public Function GetCustomIntValue(Name As String, DefaultValue As Integer) As Integer
        Return GetIntValue(Name, DefaultValue, mCustomSettings)
    End Function

    Public Function GetCommonIntValue(Name As String, DefaultValue As Integer) As Integer
        Return GetIntValue(Name, DefaultValue, mCommonSettings)
    End Function

    Private Function GetIntValue(Name As String, DefaultValue As Integer, SettingsStore As SettingsStore) As Integer
        Dim i As Integer
        Dim valuesRow = GetValueRow(Name, SettingsStore)
        ' Parses with the current culture's integer rules, so "42" gives 42 while "4.2" or "abc"
        ' gives the default. OrElse keeps a missing row from being parsed.
        If valuesRow Is Nothing OrElse Not Integer.TryParse(valuesRow.Value, i) Then
            ' return default if value is not parseabe
            i = DefaultValue
        End If
        Return i
    End Function

    Public Function GetCustomDblValue(Name As String, DefaultValue As Double) As Double
        Return GetDblValue(Name, DefaultValue, mCustomSettings)
    End Function

    Public Function GetCommonDblValue(Name As String, DefaultValue As Double) As Double
        Return GetDblValue(Name, DefaultValue, mCommonSettings)
    End Function

    Private Function GetDblValue(Name As String, DefaultValue As Double, SettingsStore As SettingsStore) As Double
        Dim d As Double = DefaultValue
        Dim valuesRow = GetValueRow(Name, SettingsStore)
        If valuesRow IsNot Nothing Then
            ' Fixed en-US rules make the read independent of the machine's culture: "1,234.5"
            ' gives 1234.5 and "1.5e3" gives 1500.
            If Not Double.TryParse(valuesRow.Value, Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.GetCultureInfo("en-US"), d) Then
                ' return default if value is not parseabe
                d = DefaultValue
            End If
        End If
        Return d
    End Function

    Public Function GetCustomBoolValue(Name As String, DefaultValue As Boolean) As Boolean
        Return GetBoolValue(Name, DefaultValue, mCustomSettings)
    End Function

    Public Function GetCommonBoolValue(Name As String, DefaultValue As Boolean) As Boolean
        Return GetBoolValue(Name, DefaultValue, mCommonSettings)
    End Function

    Private Function GetBoolValue(Name As String, DefaultValue As Boolean, SettingsStore As SettingsStore) As Boolean
        Dim b As Boolean
        Dim valuesRow = GetValueRow(Name, SettingsStore)
        ' Accepts "true" or "false" in any case, which covers the "True" and "False" that
        ' SetBoolValue writes. Text such as "1" or "yes" falls back to the default.
        If valuesRow Is Nothing OrElse Not Boolean.TryParse(valuesRow.Value, b) Then
            ' return default if value is not parseabe
            b = DefaultValue
        End If
        Return b
    End Function

    Private Function GetValueRow(Name As String, SettingsStore As SettingsStore) As SettingsStore.ValuesRow
        ' Reading never creates a row, so a lookup for a missing name leaves the store unchanged.
        Return GetValueRow(Name, SettingsStore, False)
    End Function

    ''' <summary>
    ''' With CreateRow False the result may be Nothing. With True it never is, and a new row is only
    ''' added to the table in memory, so the caller must save.
    ''' </summary>
    Private Function GetValueRow(Name As String, SettingsStore As SettingsStore, CreateRow As Boolean) As SettingsStore.ValuesRow
        ' Names match without regard to case, and the first match wins. Rows whose Name or Value
        ' is null are treated as absent, except that a setter takes a row of the name left without
        ' a value rather than adding a second one.
        Dim Named = Function(r As SettingsStore.ValuesRow) Not r.IsNameNull AndAlso String.Equals(r.Name, Name, StringComparison.OrdinalIgnoreCase)
        Dim VRow = SettingsStore.Values.FirstOrDefault(Function(r) Named(r) AndAlso Not r.IsValueNull)
        If VRow Is Nothing AndAlso CreateRow Then
            VRow = SettingsStore.Values.FirstOrDefault(Named)
        End If
        If VRow Is Nothing AndAlso CreateRow Then
            VRow = SettingsStore.Values.NewValuesRow
            ' The new row keeps the caller's casing of the name, and its value stays null until
            ' the caller assigns one.
            VRow.Name = Name
            SettingsStore.Values.AddValuesRow(VRow)
        End If
        Return VRow
    End Function

    Public Sub SetCustomStringValue(Name As String, Value As String)
        SetStringValue(Name, Value, mCustomSettings, CustomSettingsFileName)
    End Sub

    Public Sub SetCommonStringValue(Name As String, Value As String)
        SetStringValue(Name, Value, mCommonSettings, CommonSettingsFileName)
    End Sub

    Private Sub SetStringValue(Name As String, Value As String, SettingsStore As SettingsStore, FullFileName As String)
        ' Every set rewrites the whole file, so a run of sets means one write per value.
        GetValueRow(Name, SettingsStore, True).Value = Value
        SaveSettings(SettingsStore, FullFileName)
    End Sub

    Public Sub SetCustomBoolValue(Name As String, Value As Boolean)
        SetBoolValue(Name, Value, mCustomSettings, CustomSettingsFileName)
    End Sub

    Public Sub SetCommonBoolValue(Name As String, Value As Boolean)
        SetBoolValue(Name, Value, mCommonSettings, CommonSettingsFileName)
    End Sub

    Private Sub SetBoolValue(Name As String, Value As Boolean, SettingsStore As SettingsStore, FullFileName As String)
        ' Boolean text is "True" or "False", which GetBoolValue parses back.
        GetValueRow(Name, SettingsStore, True).Value = Value.ToString
        SaveSettings(SettingsStore, FullFileName)
    End Sub

    Public Sub SetCustomIntValue(Name As String, Value As Integer)
        SetIntValue(Name, Value, mCustomSettings, CustomSettingsFileName)
    End Sub

    Public Sub SetCommonIntValue(Name As String, Value As Integer)
        SetIntValue(Name, Value, mCommonSettings, CommonSettingsFileName)
    End Sub

    Private Sub SetIntValue(Name As String, Value As Integer, SettingsStore As SettingsStore, FullFileName As String)
        GetValueRow(Name, SettingsStore, True).Value = Value.ToString
        SaveSettings(SettingsStore, FullFileName)
    End Sub

    Public Sub SetCustomDblValue(Name As String, Value As Double)
        SetDblValue(Name, Value, mCustomSettings, CustomSettingsFileName)
    End Sub

    Public Sub SetCommonDblValue(Name As String, Value As Double)
        SetDblValue(Name, Value, mCommonSettings, CommonSettingsFileName)
    End Sub

    Private Sub SetDblValue(Name As String, Value As Double, SettingsStore As SettingsStore, FullFileName As String)
        ' en-US formatting writes 0.5 as "0.5" even where the current culture uses a decimal
        ' comma, matching how GetDblValue parses.
        GetValueRow(Name, SettingsStore, True).Value = Value.ToString(Globalization.CultureInfo.GetCultureInfo("en-US"))
        SaveSettings(SettingsStore, FullFileName)
    End Sub

    ''' <summary>
    ''' The folder is created first so WriteXml can create the file. Errors from creating the folder
    ''' or from reading its access list are not caught here and reach the caller.
    ''' </summary>
    Private Sub SaveSettings(SettingsStore As SettingsStore, FullFileName As String)
        Dim p As String = IO.Path.GetDirectoryName(FullFileName)
        If Not Directory.Exists(p) Then
            Directory.CreateDirectory(p)
        End If
        ' Reading the folder's access list fails for a folder the user may not use. Folders have
        ' access lists on Windows only; elsewhere the write below stands alone.
        Try
            Directory.GetAccessControl(p)
        Catch ex As PlatformNotSupportedException
        End Try

        Try
            ' Write errors are swallowed, so after a failed write the values in memory differ from
            ' the file.
            SettingsStore.WriteXml(FullFileName)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath
        Try
            ' In Visual Basic, Nothing compares equal to "", so a null or empty path leaves
            ' everything unchanged.
            If NewSettingsPath = "" Then Exit Sub
            If Not Directory.Exists(NewSettingsPath) Then Directory.CreateDirectory(NewSettingsPath)

            Dim old As String = Path.Combine(CommonSettingsPath, COMMONSETTINGS_FILENAME)
            Dim [new] As String = Path.Combine(NewSettingsPath, COMMONSETTINGS_FILENAME)
            ' The old file is copied only when the new folder has none, so an existing file at the
            ' destination wins and no values are merged. If CommonSettingsPath is still Nothing,
            ' Path.Combine throws, the exception is swallowed, and path and store stay as they
            ' were.
            If File.Exists(old) And Not File.Exists([new]) Then File.Copy(old, [new])

            ' The new file is read before the path changes, so an unreadable file leaves path and
            ' values as they were. If no file exists at the new location, the common store stays
            ' empty there.
            Dim store As New SettingsStore
            If File.Exists([new]) Then store.ReadXml([new])
            CommonSettingsPath = NewSettingsPath
            mCommonSettings = store
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
