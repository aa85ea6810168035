Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

Namespace Talratra.Testplan.Common.Forms

    ''' <summary>
    ''' Store infos to restore the forms size and position
    ''' </summary>
    Public Class SettingsHandler
        Implements ICustomSettingsHandler

        ''' <summary>
        ''' This value is returned by Name and identifies this handler.
        ''' </summary>
        Public Const SETTINGSHANDLER_NAME As String = "FormSettingsHandler"


        Private Const SETTINGS_FILENAME As String = "Form.settings"
        Private mApplicationDataPath As String
        Private mSettingsFileName As String

        ' Collections which holds the settings values
        Private mFormData As New List(Of FormInfo)
        Private mSplitterData As New List(Of SplitterInfo)

        Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
            Get
                Return SETTINGSHANDLER_NAME
            End Get
        End Property

        Public Sub New(ApplicationDataPath As String)
            mApplicationDataPath = ApplicationDataPath

            ' CreateDirectory also creates any missing parent folders.
            If Not Directory.Exists(mApplicationDataPath) Then
                Directory.CreateDirectory(mApplicationDataPath)
            End If

            mSettingsFileName = Path.Combine(mApplicationDataPath, SETTINGS_FILENAME)

            ' Initialize the settings data
            InitSettings()
        End Sub

        Private Sub InitSettings()
            ' Without a file both lists stay empty, so every form and splitter starts with its own
            ' defaults.
            If File.Exists(mSettingsFileName) Then
                Dim formSettings As FormSettings = New FormSettings
                formSettings.ReadXml(mSettingsFileName)

                InitFormSettings(formSettings)
                InitSplitterSettings(formSettings)
            End If
        End Sub

        Private Sub InitFormSettings(FormSettings As FormSettings)
            Dim formData As FormInfo
            For Each row As FormSettings.FormsRow In FormSettings.Forms
                ' Rows with any missing column are skipped rather than restored partially.
                If Not row.IsNameNull AndAlso
                   Not row.IsWindowStateNull AndAlso
                   Not row.IsTopNull AndAlso
                   Not row.IsLeftNull AndAlso
                   Not row.IsHeightNull AndAlso
                   Not row.IsWidthNull Then

                    formData = New FormInfo(row.Name, row.WindowState, row.Top, row.Left, row.Height, row.Width)

                    ' The first row wins when the file holds the same form name twice; later rows
                    ' are ignored. Names are compared case-insensitively, so "Main" and "MAIN" are
                    ' one entry.
                    If mFormData.LongCount(Function(f As FormInfo) As Boolean
                                               Return String.Equals(f.Name, formData.Name, StringComparison.OrdinalIgnoreCase)
                                           End Function) = 0 Then
                        mFormData.Add(formData)

                    End If
                End If
            Next
        End Sub

        Private Sub InitSplitterSettings(FormSettings As FormSettings)
            For Each row As FormSettings.SplitterPositionRow In FormSettings.SplitterPosition
                ' Rows without a name or position are skipped.
                If Not row.IsNameNull AndAlso
                   Not row.IsPositionNull Then

                    mSplitterData.Add(New SplitterInfo(row.Name, row.Position))
                End If
            Next
        End Sub

        Private Function GetFormSettingsByName(FormName As String, DefaultState As FormWindowState, DefaultPosition As Rectangle) As FormInfo
            Dim formInfo As FormInfo
            formInfo = mFormData.Where(Function(f As FormInfo) As Boolean
                                           Return String.Equals(f.Name, FormName, StringComparison.OrdinalIgnoreCase)
                                       End Function).FirstOrDefault
            ' An unknown name is added with the given defaults. A first restore therefore
            ' registers the form, and the next save writes it to the file.
            If formInfo Is Nothing Then
                formInfo = New FormInfo(FormName, DefaultState, DefaultPosition)
                mFormData.Add(formInfo)
            End If

            Return formInfo
        End Function

        Private Function GetSplitterPositionByName(Name As String, DefaultPosition As Integer) As SplitterInfo
            Dim splitterInfo As SplitterInfo
            splitterInfo = mSplitterData.Where(Function(s As SplitterInfo) As Boolean
                                                   Return String.Equals(s.Name, Name, StringComparison.OrdinalIgnoreCase)
                                               End Function).FirstOrDefault

            ' Like forms, an unknown splitter is added with its current distance as the default.
            If splitterInfo Is Nothing Then
                splitterInfo = New SplitterInfo(Name, DefaultPosition)
                mSplitterData.Add(splitterInfo)
            End If

            Return splitterInfo
        End Function

        ''' <summary>
        ''' Every call builds a new data set from both lists and overwrites the whole file. Each
        ''' single save therefore writes all forms and all splitters.
        ''' </summary>
        Private Sub Save()
            Dim formSettings As FormSettings = New FormSettings

            SaveFormSettings(formSettings)
            SaveSplitterSettings(formSettings)

            formSettings.WriteXml(mSettingsFileName)
        End Sub

        Private Sub SaveFormSettings(Settings As FormSettings)
            Dim newRow As FormSettings.FormsRow
            For Each form As FormInfo In mFormData
                newRow = Settings.Forms.NewFormsRow()
                newRow.Name = form.Name
                newRow.Top = form.Position.Top
                newRow.Left = form.Position.Left
                newRow.Width = form.Position.Width
                newRow.Height = form.Position.Height
                ' The state is stored as its enum name, for example "Maximized".
                newRow.WindowState = form.WindowState.ToString
                Settings.Forms.AddFormsRow(newRow)
            Next
        End Sub

        Private Sub SaveSplitterSettings(Settings As FormSettings)
            Dim newRow As FormSettings.SplitterPositionRow
            For Each splitter As SplitterInfo In mSplitterData
                newRow = Settings.SplitterPosition.NewSplitterPositionRow()
                newRow.Name = splitter.Name
                newRow.Position = splitter.Position
                Settings.SplitterPosition.AddSplitterPositionRow(newRow)
            Next
        End Sub

        ''' <summary>
        ''' Restores the form size and position
        ''' </summary>
        ''' <param name="Form">Form instance in with window restoring</param>
        ''' <param name="Name">Form name which used as unique settings key</param>
        Public Sub RestoreWindowSettings(Form As System.Windows.Forms.Form, Name As String)
            Dim formSettings As FormInfo
            ' On first use the form's current bounds and state are stored and then applied again,
            ' so the form opens where it would have anyway.
            formSettings = GetFormSettingsByName(Name, Form.WindowState, Form.DesktopBounds)
            WindowHelper.RestoreWindowsPosition(Form, formSettings.Position, formSettings.WindowState)
        End Sub

        ''' <summary>
        ''' Saves the size and position of a form
        ''' </summary>
        ''' <param name="Form">Form instance in with window restoring</param>
        ''' <param name="Name">Form name which used as unique settings key</param>
        Public Sub SaveWindowSettings(Form As Form, Name As String)
            Dim formSettings As FormInfo
            formSettings = GetFormSettingsByName(Name, Form.WindowState, Form.DesktopBounds)
            ' DesktopBounds is taken as it is for a normal form; a minimized or maximized form
            ' stores its normal bounds, and a minimized form is stored as normal.
            formSettings.Position = If(Form.WindowState = FormWindowState.Normal, Form.DesktopBounds, Form.RestoreBounds)
            formSettings.WindowState = If(Form.WindowState = FormWindowState.Minimized, FormWindowState.Normal, Form.WindowState)

            Save()
        End Sub

        ''' <summary>
        ''' Restores the splitter position
        ''' </summary>
        ''' <param name="Splitter">Splitter control instance in restore</param>
        ''' <param name="Name">Splitter Name which used as unique settings key</param>
        Public Sub RestoreSplitterPosition(Splitter As SplitContainer, Name As String)
            Dim position As SplitterInfo
            position = GetSplitterPositionByName(Name, Splitter.SplitterDistance)

            Splitter.SplitterDistance = position.Position
        End Sub

        ''' <summary>
        ''' Saves the splitter position
        ''' </summary>
        ''' <param name="Splitter">Splitter control instance to save</param>
        ''' <param name="Name">Splitter Name which used as unique settings key</param>
        Public Sub SaveSplitterPosition(Splitter As SplitContainer, Name As String)
            Dim position As SplitterInfo
            position = GetSplitterPositionByName(Name, Splitter.SplitterDistance)
            position.Position = Splitter.SplitterDistance

            Save()
        End Sub

        Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath

        End Sub
    End Class

    ''' <summary>
    ''' Handles window window position, size and state
    ''' </summary>
    Public Class WindowHelper
        ''' <summary>
        ''' Restores the window position, size and state.
        ''' </summary>
        ''' <param name="Form">Form instance in with window restoring</param>
        ''' <param name="WindowPosition">Window rectangle</param>
        ''' <param name="WindowState">Window state</param>
        Public Shared Sub RestoreWindowsPosition(Form As Form,
                                                 WindowPosition As Rectangle,
                                                 WindowState As FormWindowState)

            ' Normal is set first so the bounds below apply to the normal window. The saved state
            ' is applied last, so a maximized window still has its saved normal size to return to.
            Form.WindowState = FormWindowState.Normal
            Form.StartPosition = FormStartPosition.WindowsDefaultBounds

            ' Rectangle.Empty means no usable position. Any overlap with a screen's working area
            ' counts as visible: an 800x600 window at (1900, 100) on a single 1920x1040 area
            ' overlaps by 20 pixels and is restored there.
            If WindowPosition <> Rectangle.Empty AndAlso IsVisibleOnAnyScreen(WindowPosition) Then

                Form.StartPosition = FormStartPosition.Manual

                ' Only sizable forms get their saved size back; other border styles keep their
                ' designed size and take only the location.
                If Form.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable Then
                    Form.DesktopBounds = WindowPosition
                Else
                    Form.Location = WindowPosition.Location
                End If

                Form.WindowState = WindowState
            Else
                ' Off every screen, or with no position: Windows picks the location and the saved
                ' size is still applied if there is one.
                Form.StartPosition = FormStartPosition.WindowsDefaultLocation

                If WindowPosition <> Rectangle.Empty Then
                    Form.Size = WindowPosition.Size
                End If
            End If
        End Sub

        ''' <summary>
        ''' Check if a rectangle is vesible on any screen
        ''' </summary>
        ''' <param name="Rectangle">Rectangle to check</param>
        ''' <returns>True - rectangle is vesible on any screen
        ''' False - rectangle is not vesible on any screen
        ''' </returns>
        Private Shared Function IsVisibleOnAnyScreen(Rectangle As Rectangle) As Boolean
            For Each currentScreen As Screen In Screen.AllScreens
                If currentScreen.WorkingArea.IntersectsWith(Rectangle) Then Return True
            Next
            Return False
        End Function

    End Class

End Namespace
