Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Inventor
Imports Talratra.Security
Imports Talratra.Testplan.Common.TestStep

''' <summary>
''' Options, maintenance and info of the Inventor add-in (007), run from its buttons after it is activated
''' in the Inventor stand-in. Each test keeps the add-in's settings in a folder of its own (Mono's
''' ApplicationData follows XDG_CONFIG_HOME); a "next start" drops the settings the add-in holds in memory,
''' so they are read from their files again.
''' </summary>
Public Class InventorOptionsTests
    Implements IDisposable

    Private Const Prefix As String = "TALRATRA:InventorTestplanAutomation:"

    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "InventorOptionsTests", Guid.NewGuid().ToString("N"))
    Private ReadOnly mConfigHome As String = System.Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
    Private mDrawing As String
    Private mApplication As Inventor.Application
    Private mAddIn As ApplicationAddInServer
    Private mControls As New Dictionary(Of String, ControlDefinition)
    Private mMessages As New List(Of String)
    Private mAnswering As New HashSet(Of Form)

    Public Sub New()
        System.Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(mFolder, "config"))
        ForgetSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mAddIn?.Deactivate()
        System.Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", mConfigHome)
        ForgetSettings()
    End Sub

    Private Shared Sub ForgetSettings()
        For Each lType In {GetType(Talratra.Testplan.SettingsHandler), GetType(Talratra.Testplan.PatternSettingsHandler)}
            lType.GetField("mSettingsHandler", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Next
    End Sub

    Private Shared ReadOnly Property Settings As Talratra.Testplan.SettingsHandler
        Get
            Return Talratra.Testplan.SettingsHandler.GetHandler()
        End Get
    End Property

    ''' <summary>
    ''' Opens the drawing (written from DrawingXml when given), creates the add-in by its ProgId, activates
    ''' it and collects the controls of its ribbon tab by internal name.
    ''' </summary>
    Private Sub Start(Optional ByVal DrawingXml As String = "<DrawingDocument><Sheet Name=""Sheet:1"" Width=""42"" Height=""29.7"" /></DrawingDocument>",
                      Optional ByVal FileName As String = "Drawing.idw")
        If DrawingXml IsNot Nothing Then
            mDrawing = Path.Combine(mFolder, FileName)
            Directory.CreateDirectory(mFolder)
            System.IO.File.WriteAllText(mDrawing, DrawingXml)
        End If
        mApplication = New Inventor.Application()
        mApplication.Open(mDrawing)
        Dim lType As Type = GetType(Talratra.Testplan.AddInApplication).Assembly.GetTypes().Single(
            Function(t) t.GetCustomAttributes(GetType(ProgIdAttribute), False).Cast(Of ProgIdAttribute)().Any(
                Function(p) p.Value = "Talratra.Testplan.Inventor.StandardAddInServer"))
        mAddIn = CType(Activator.CreateInstance(lType), ApplicationAddInServer)
        Answering(Sub() mAddIn.Activate(New ApplicationAddInSite(mApplication), True), Function(f) False)
        mApplication.UserInterfaceManager.UserInterfaceEvents.RaiseEnvironmentChange("DLxDrawingEnvironment", EnvironmentStateEnum.kActivateEnvironmentState)
        For Each lPanel As RibbonPanel In mApplication.UserInterfaceManager.Ribbons("Drawing").RibbonTabs("id_TabTestPlan").RibbonPanels
            For Each lControl As CommandControl In lPanel.CommandControls
                For Each lDefinition In lControl.Popup.DefaultIfEmpty(lControl.ControlDefinition).Where(Function(d) d IsNot Nothing)
                    mControls(lDefinition.InternalName.Replace(Prefix, "")) = lDefinition
                Next
            Next
        Next
        mMessages.Clear()
    End Sub

    ''' <summary>
    ''' The next start of the add-in on the same drawing, with its settings read from their files again.
    ''' </summary>
    Private Sub Restart()
        mAddIn.Deactivate()
        ForgetSettings()
        Start(Nothing)
    End Sub

    ''' <summary>
    ''' Executes the button's command while a timer answers the dialogs: a message box is noted as
    ''' "title: text" and closed; any other dialog goes to Answer, and is closed when that returns False or fails.
    ''' </summary>
    Private Sub Run(ByVal Button As String, ByVal Answer As Func(Of Form, Boolean))
        Answering(Sub() CType(mControls(Button), ButtonDefinition).Execute(), Answer)
    End Sub

    Private Sub Answering(ByVal Action As Action, ByVal Answer As Func(Of Form, Boolean))
        Dim lErrors As New List(Of Exception)
        Using lTimer As New Timer With {.Interval = 100}
            AddHandler lTimer.Tick, Sub()
                                        For Each lForm In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso mAnswering.Add(f)).ToList()
                                            lForm.BeginInvoke(Sub()
                                                                  Try
                                                                      If lForm.GetType().DeclaringType Is GetType(MessageBox) Then
                                                                          mMessages.Add(lForm.Text & ": " & CStr(lForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(lForm)))
                                                                          lForm.Close()
                                                                      ElseIf Not Answer(lForm) Then
                                                                          lForm.Close()
                                                                      End If
                                                                  Catch ex As Exception
                                                                      lErrors.Add(ex)
                                                                      lForm.Close()
                                                                  End Try
                                                                  mAnswering.Remove(lForm)
                                                              End Sub)
                                        Next
                                    End Sub
            lTimer.Start()
            Action()
        End Using
        If lErrors.Count > 0 Then Throw New AggregateException(lErrors)
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return All(Parent).OfType(Of T)().First(Function(c) c.Name = Name)
    End Function

    Private Shared Function All(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    Private Shared Sub ShowPage(ByVal Options As Form, ByVal Name As String)
        Dim lTree = Find(Of TreeView)(Options, "tvNavigation")
        lTree.SelectedNode = lTree.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = Name)
    End Sub

    ''' <summary>
    ''' Answers the unlock prompt with the next of the passwords.
    ''' </summary>
    Private Shared Function Unlock(ByVal Prompt As Form, ByVal Passwords As Queue(Of String)) As Boolean
        Find(Of System.Windows.Forms.TextBox)(Prompt, "txtPassword").Text = Passwords.Dequeue()
        Find(Of Button)(Prompt, "btnOK").PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub OptionsPagesSaveTheirFilesOnCloseAndAreReadBackAtTheNextStart()
        Start()
        Settings.OptionsPassword = PasswordHash.CreateHash("secret")
        Dim lOldFolder As String = Settings.CommonSettingsPath
        Dim lNewFolder As String = Path.Combine(mFolder, "shared")
        Directory.CreateDirectory(lNewFolder)

        Run("CmdOptions", Function(f)
                              If f.GetType().Name = "frmUnlock" Then Return Unlock(f, New Queue(Of String)({"secret"}))
                              ' Admin mode unlocks the licence page; the licence mode needs a restart.
                              Find(Of Button)(f, "btnUnlock").PerformClick()
                              ShowPage(f, "Licence")
                              Find(Of RadioButton)(f, "rdbNetworkLicensing").Checked = True
                              Find(Of System.Windows.Forms.TextBox)(f, "txtServerName").Text = "localhost"
                              Find(Of NumericUpDown)(f, "numPort").Value = 9000
                              ShowPage(f, "Dialogs")
                              Find(Of CheckBox)(f, "chkDisplayDialog").Checked = True
                              ShowPage(f, "Common")
                              Find(Of CheckBox)(f, "chkSymbolActiveSheet").Checked = True
                              ' The settings path is typed in paste mode; leaving it checks that the folder exists.
                              Find(Of Button)(f, "btnActivatePaste").PerformClick()
                              Find(Of System.Windows.Forms.TextBox)(f, "txtSettingsPath").Text = lNewFolder
                              Find(Of Button)(f, "btnActivatePaste").PerformClick()
                              Find(Of Button)(f, "btnClose").PerformClick()
                              Return True
                          End Function)

        Assert.Equal({"Information: Some options take effect after a restart of Inventor."}, mMessages)
        ' The common settings files moved along with the path.
        For Each lFile In {"CommonApplication.settings", "Application.settings", "TestplanType.settings", "Table.settings", "TestplanWizard.settings"}
            Assert.True(System.IO.File.Exists(Path.Combine(lNewFolder, lFile)), lFile)
        Next

        Restart()
        Assert.Equal(lNewFolder, Settings.CommonSettingsPath)
        Assert.True(Settings.SymbolsForActiveSheetOnly)
        Assert.True(Settings.FilterDisplay)
        Assert.False(Settings.LicenseSettings.LocalMode)
        Assert.Equal("localhost", Settings.LicenseSettings.ServerName)
        Assert.Equal(9000, Settings.LicenseSettings.Port)
    End Sub

    <Fact>
    Public Sub AWrongOptionsPasswordIsRefused()
        Start()
        ' First with no password stored (the placeholder), then with the test's own hash.
        Dim lPasswords As New Queue(Of String)({"secret", "wrong", "secret"})
        Dim lLicenceMode As RadioButton = Nothing
        Dim lEnabled As New List(Of Boolean)
        Run("CmdOptions", Function(f)
                              If f.GetType().Name = "frmUnlock" Then
                                  If lPasswords.Count = 2 Then Settings.OptionsPassword = PasswordHash.CreateHash("secret")
                                  lEnabled.Add(lLicenceMode.Enabled)
                                  Return Unlock(f, lPasswords)
                              End If
                              ShowPage(f, "Licence")
                              lLicenceMode = Find(Of RadioButton)(f, "rdbLocalLicense")
                              Find(Of Button)(f, "btnUnlock").PerformClick()
                              lEnabled.Add(lLicenceMode.Enabled)
                              Return False
                          End Function)

        ' Each wrong password is refused with an error and asked again; the right one unlocks the page.
        Assert.Equal({False, False, False, True}, lEnabled)
        Assert.Equal({"Error: The password is not correct.", "Error: The password is not correct."}, mMessages)
    End Sub
End Class
