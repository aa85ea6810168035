Imports System.IO

Namespace Talratra.Testplan.Common.TestplanTypes
    ''' <summary>
    ''' Keeps the test plan types, each with its layer and stamp look, in TestplanType.settings under
    ''' the common settings path. Without that file the add-in's default type is the only one, and
    ''' it is written at once.
    ''' </summary>
    Public Class SettingsHandler
        Implements ICustomSettingsHandler

        ''' <summary>
        ''' uctOptionsTestplanTypes looks this handler up under this name through
        ''' GetCustomSettingsHandlerByName.
        ''' </summary>
        Public Const SETTINGSHANDLER_NAME As String = "TestplanTypeSettingsHandler"
        Private Const SETTINGS_FILENAME As String = "TestplanType.settings"

        Public Event TestplanTypesChanged()

        ''' <summary>
        ''' Added as the only type whenever no settings file exists at FileName.
        ''' </summary>
        Private mDefaultTestplanType As TestplanType

        ''' <summary>
        ''' CommonSettingsPath must be set before InitTestplanTypes, because FileName is built from
        ''' it.
        ''' </summary>
        Public Sub New(CommonSettingsPath As String, DefaultTestplanType As TestplanType)
            Me.CommonSettingsPath = CommonSettingsPath
            mDefaultTestplanType = DefaultTestplanType
            InitTestplanTypes()
            ' Registers after loading, so TestplanTypeHandler's GetAll and ActiveType see a filled
            ' list from the start.
            TestplanTypeHandler.SettingsHandler = Me
        End Sub

        ''' <summary>
        ''' The same list instance is cleared and refilled on reload, so code holding it sees the
        ''' new types.
        ''' </summary>
        Public ReadOnly Property TestplanTypes As New List(Of TestplanType)
        Public Property CommonSettingsPath As String

        Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
            Get
                Return SETTINGSHANDLER_NAME
            End Get
        End Property

        Private ReadOnly Property FileName As String
            Get
                Return Path.Combine(CommonSettingsPath, SETTINGS_FILENAME)
            End Get
        End Property

        Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath
            ' Taken before the path changes, since FileName follows CommonSettingsPath.
            Dim oldFile = FileName
            CommonSettingsPath = NewSettingsPath
            ' Copies the old file only when the new folder has none, so settings already there are
            ' kept; a failed copy is ignored and the reload then starts from the default type.
            If File.Exists(oldFile) AndAlso Not File.Exists(FileName) Then
                Try
                    File.Copy(oldFile, FileName)
                Catch ex As Exception
                End Try
            End If
            ReloadSettings()
        End Sub

        Public Sub ReloadSettings()
            InitTestplanTypes()
            RaiseEvent TestplanTypesChanged()
        End Sub

        ''' <summary>
        ''' The first letter from A to Z that no type uses as its key yet; "Z" once all are taken.
        ''' </summary>
        Public Function GetNextTestplanTypeKey() As String
            ' Keys are compared without case and only one-letter keys block a letter: with keys A,
            ' b and D the result is C.
            For i = Asc("A") To Asc("Z")
                Dim key = Chr(i).ToString()
                If Not TestplanTypes.Any(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase)) Then Return key
            Next
            Return "Z"
        End Function

        Public Sub Save()
            ' Built fresh from the list on each save, so a type removed from TestplanTypes also
            ' disappears from the file.
            Dim settings As New TestplanTypeSettings
            For Each type In TestplanTypes
                Dim row = settings.TestplanTypes.NewTestplanTypesRow()
                row.Key = type.Key
                row.DisplayName = type.DisplayName
                row.Layer = type.Layer
                With type.StampDefinition
                    ' The color is stored as its ARGB integer and read back with Color.FromArgb.
                    row.Color = .Color.ToArgb()
                    row.Radius = .Radius
                    row.FontSize = .FontSize
                    row.OffsetX = .OffsetX
                    row.OffsetY = .OffsetY
                    row.CreateArrow = .CreateArrow
                    row.FillArrow = .FillArrow
                    row.LineDistance = .LineDistance
                End With
                settings.TestplanTypes.AddTestplanTypesRow(row)
            Next
            If Not Directory.Exists(CommonSettingsPath) Then Directory.CreateDirectory(CommonSettingsPath)
            ' WriteXml replaces the whole file.
            settings.WriteXml(FileName)
            RaiseEvent TestplanTypesChanged()
        End Sub

        ''' <summary>
        ''' Rows without a display name or layer are skipped; a missing stamp value keeps the
        ''' default of StampDefinition.
        ''' </summary>
        Private Sub InitTestplanTypes()
            ' Cleared first so a reload never mixes old and new types.
            TestplanTypes.Clear()
            If Not File.Exists(FileName) Then
                TestplanTypes.Add(mDefaultTestplanType)
                ' If the default cannot be written, the list still holds it and loading goes on
                ' without a file.
                Try
                    Save()
                Catch ex As Exception
                End Try
                Return
            End If

            Dim settings As New TestplanTypeSettings
            ' Errors reading the file are not caught here and reach the constructor or the
            ' ReloadSettings caller.
            settings.ReadXml(FileName)
            For Each row In settings.TestplanTypes
                If row.IsDisplayNameNull OrElse row.IsLayerNull Then Continue For
                ' Without a key in the row, the type keeps whatever key TestplanType starts with.
                Dim type As New TestplanType With {.DisplayName = row.DisplayName, .Layer = row.Layer}
                If Not row.IsKeyNull Then type.Key = row.Key
                With type.StampDefinition
                    If Not row.IsColorNull Then .Color = Color.FromArgb(row.Color)
                    If Not row.IsRadiusNull Then .Radius = row.Radius
                    If Not row.IsFontSizeNull Then .FontSize = row.FontSize
                    If Not row.IsOffsetXNull Then .OffsetX = row.OffsetX
                    If Not row.IsOffsetYNull Then .OffsetY = row.OffsetY
                    If Not row.IsCreateArrowNull Then .CreateArrow = row.CreateArrow
                    If Not row.IsFillArrowNull Then .FillArrow = row.FillArrow
                    If Not row.IsLineDistanceNull Then .LineDistance = row.LineDistance
                End With
                TestplanTypes.Add(type)
            Next
        End Sub
    End Class
End Namespace
