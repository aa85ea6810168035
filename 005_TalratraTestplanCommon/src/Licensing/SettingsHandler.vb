' Keeps license settings (mode, server, port, timeout, customer number) in memory and persists
' them to an XML file located by combining the common settings path with a settings file name.
' Construction loads the file right away. If the file is missing, a default file from the
' installation path is copied in first, and if that is not possible the built-in defaults stay.
' Save writes the current values back, and changing the path or the file name reloads from the new
' location.
Imports Talratra.Testplan.Common.Licensing.LicenseSettings
Imports System.IO
Namespace Talratra.Testplan.Common.Licensing
    Public Class SettingsHandler
        Implements ICustomSettingsHandler

        Public Const SETTINGSHANDLER_NAME As String = "LicenseSettingsHandler"
        Const DEFAULTSETTINGS_FILENAME As String = "DefaultLicense.Settings.xml"

        Dim mInstallationPath As String
        Dim mSettingsFileName As String

        Public Sub New(ByVal SettingsFileName As String, ByVal CommonSettingsPath As String, ByVal InstallationPath As String)
            mSettingsFileName = SettingsFileName
            Me.CommonSettingsPath = CommonSettingsPath
            mInstallationPath = InstallationPath

            InitSettings()
        End Sub

        Public ReadOnly Property FileName As String
            Get
                ' Recomputed on every read, so changing CommonSettingsPath or mSettingsFileName at
                ' once redirects both loading and saving.
                Return Path.Combine(CommonSettingsPath, mSettingsFileName)
            End Get
        End Property
        Public Property CommonSettingsPath As String
        Public Property LicenseMode As String = "LOCAL"
        Public Property ServerName As String = ""
        Public Property Port As Integer = 8081
        Public Property TimeOut As Integer = 10
        Public Property CustomerNumber As String = ""

        Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
            Get
                Return SETTINGSHANDLER_NAME
            End Get
        End Property

        Private Sub InitSettings()
            ' Values are reset before loading so that a reload from a missing or empty file does
            ' not keep earlier values; CustomerNumber is not reset here and keeps its previous
            ' value in those cases.
            LicenseMode = "LOCAL"
            ServerName = ""
            Port = 8081
            TimeOut = 10

            ' If neither this file nor the default exists, or the copy throws, the method returns
            ' with the defaults and reads nothing.
            If Not File.Exists(FileName) Then
                Dim defaultFileName = Path.Combine(mInstallationPath, DEFAULTSETTINGS_FILENAME)
                If Not File.Exists(defaultFileName) Then
                    Return
                End If
                Try
                    File.Copy(defaultFileName, FileName)
                Catch ex As Exception
                    Return
                End Try
            End If

            Dim setting = New LicenseSettings
            setting.ReadXml(FileName)

            ' Only the first Licensing row is used, and each null column leaves its default in
            ' place.
            Dim row = setting.Licensing.Rows.Cast(Of LicensingRow).FirstOrDefault
            If row Is Nothing Then
                Return
            End If
            If Not row.IsModeNull Then
                LicenseMode = row.Mode
            End If
            If Not row.IsServerNameNull Then
                ServerName = row.ServerName
            End If
            If Not row.IsPortNull Then
                Port = row.Port
            End If
            If Not row.IsTimeOutNull Then
                TimeOut = row.TimeOut
            End If
            If Not row.IsCustomerNumberNull Then
                CustomerNumber = row.CustomerNumber
            End If
        End Sub

        Public Sub Save()
            ' Builds a fresh dataset with exactly one row, so the file is replaced rather than
            ' merged.
            Dim setting As New LicenseSettings
            Dim row = setting.Licensing.NewLicensingRow
            row.Mode = LicenseMode
            row.ServerName = ServerName
            row.Port = Port
            row.TimeOut = TimeOut
            row.CustomerNumber = CustomerNumber
            setting.Licensing.AddLicensingRow(row)
            setting.WriteXml(FileName)
        End Sub

        Public Sub ReloadSettings()
            InitSettings()
        End Sub

        Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath
            ' Captured before the path changes, because FileName is derived from
            ' CommonSettingsPath.
            Dim OldFileName = FileName
            CommonSettingsPath = NewSettingsPath

            Dim newFileName = FileName
            ' Copies only when the new location has no file, so settings already there are kept;
            ' copy errors are ignored and the reload uses whatever is at the new path.
            If File.Exists(OldFileName) AndAlso Not File.Exists(newFileName) Then
                Try
                    File.Copy(OldFileName, newFileName)
                Catch oEx As Exception

                End Try
            End If
            ReloadSettings()
        End Sub

        Public Sub UpdateSettingsFileName(ByVal NewSettingsFileName As String)
            ' Nothing is copied here, so the reload reads the new file or falls back to the
            ' default file.
            mSettingsFileName = NewSettingsFileName
            ReloadSettings()
        End Sub

    End Class
End Namespace
