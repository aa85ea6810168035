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

    ''' <summary>
    ''' Each control definition's internal name starts with this text, and Start strips it so the
    ''' tests look up buttons by short keys such as "CmdOptions" or "CmdDebug".
    ''' </summary>
    Private Const Prefix As String = "TALRATRA:InventorTestplanAutomation:"

    ''' <summary>
    ''' The folder is per instance. The "N" format gives the GUID as 32 hex digits without dashes,
    ''' so tests running one after another never share settings files or drawings. xUnit creates a
    ''' new instance of the class for each Fact.
    ''' </summary>
    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "InventorOptionsTests", Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Read before the constructor overrides the variable, so Dispose can put it back. It may be
    ''' Nothing, and setting a variable to Nothing removes it again.
    ''' </summary>
    Private ReadOnly mConfigHome As String = System.Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
    ''' <summary>
    ''' Path of the drawing written by the last Start that was given XML. Restart passes Nothing, so
    ''' Start reopens this same file.
    ''' </summary>
    Private mDrawing As String
    Private mApplication As Inventor.Application
    Private mAddIn As ApplicationAddInServer
    ''' <summary>
    ''' Keyed by the internal name without Prefix. A later definition with the same key overwrites
    ''' the earlier one, and Restart refills the dictionary over the old entries instead of clearing
    ''' it.
    ''' </summary>
    Private mControls As New Dictionary(Of String, ControlDefinition)
    ''' <summary>
    ''' Holds message boxes as "title: text" in the order they appeared. Start clears it at its end,
    ''' so messages shown during activation never reach the assertions.
    ''' </summary>
    Private mMessages As New List(Of String)
    ''' <summary>
    ''' Forms whose answer has been dispatched but not finished yet. HashSet.Add returns False for a
    ''' form already present, which keeps a slow dialog from being answered twice by consecutive
    ''' ticks.
    ''' </summary>
    Private mAnswering As New HashSet(Of Form)

    ''' <summary>
    ''' Must run before anything reads settings. Once XDG_CONFIG_HOME points into this test's
    ''' folder, ForgetSettings drops the handlers cached by an earlier test, so the next handler
    ''' created resolves its paths against the new location.
    ''' </summary>
    Public Sub New()
        System.Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(mFolder, "config"))
        ForgetSettings()
    End Sub

    ''' <summary>
    ''' The add-in is deactivated first, while the settings still point at this test's folder. Then
    ''' the variable is restored and the handlers forgotten, so the next test starts clean. The
    ''' folder goes last.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        mAddIn?.Deactivate()
        System.Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", mConfigHome)
        ForgetSettings()
        ' The folder exists only if a test wrote into it, and the recursive delete removes the
        ' settings and drawings below it.
        If Directory.Exists(mFolder) Then Directory.Delete(mFolder, True)
    End Sub

    ''' <summary>
    ''' The two handlers keep their instance in a private static field named mSettingsHandler.
    ''' Setting it to Nothing through reflection makes their next GetHandler call start from the
    ''' files. The field must keep that name on both types for this to work.
    ''' </summary>
    Private Shared Sub ForgetSettings()
        For Each lType In {GetType(Talratra.Testplan.SettingsHandler), GetType(Talratra.Testplan.PatternSettingsHandler)}
            lType.GetField("mSettingsHandler", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Next
        ' The testplan types keep their own reference to the settings and an active type. Both are
        ' cleared so the type list is built again from the settings read anew.
        Talratra.Testplan.Common.TestplanTypes.TestplanTypeHandler.SettingsHandler = Nothing
        Talratra.Testplan.Common.TestplanTypes.TestplanTypeHandler.Instance.ActiveType = Nothing
    End Sub

    ''' <summary>
    ''' Not stored in the test: each access goes through GetHandler, so after ForgetSettings it
    ''' returns whichever handler is current.
    ''' </summary>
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
        ' Passing Nothing means the drawing already on disk is reopened, which Restart relies on.
        ' Otherwise the XML is written under FileName inside the test's folder, creating the
        ' folder if needed.
        If DrawingXml IsNot Nothing Then
            mDrawing = Path.Combine(mFolder, FileName)
            Directory.CreateDirectory(mFolder)
            System.IO.File.WriteAllText(mDrawing, DrawingXml)
        End If
        mApplication = New Inventor.Application()
        ' The drawing is opened before the add-in activates, so an active document exists when the
        ' add-in starts up.
        mApplication.Open(mDrawing)
        ' Searches every type in the add-in's assembly for the one carrying this ProgId. Single
        ' throws when none or more than one matches, so a missing server class fails the test here
        ' and not later.
        Dim lType As Type = GetType(Talratra.Testplan.AddInApplication).Assembly.GetTypes().Single(
            Function(t) t.GetCustomAttributes(GetType(ProgIdAttribute), False).Cast(Of ProgIdAttribute)().Any(
                Function(p) p.Value = "Talratra.Testplan.Inventor.StandardAddInServer"))
        mAddIn = CType(Activator.CreateInstance(lType), ApplicationAddInServer)
        ' Activation runs under Answering with an Answer that always returns False. Message boxes
        ' shown on start-up are noted and closed, and any other dialog is simply closed. The True
        ' argument is the first-time flag of Activate.
        Answering(Sub() mAddIn.Activate(New ApplicationAddInSite(mApplication), True), Function(f) False)
        ' Raises the change into the drawing environment that Inventor raises when a drawing
        ' becomes active. The ribbon lookup below expects the add-in's tab on the "Drawing"
        ' ribbon.
        mApplication.UserInterfaceManager.UserInterfaceEvents.RaiseEnvironmentChange("DLxDrawingEnvironment", EnvironmentStateEnum.kActivateEnvironmentState)
        For Each lPanel As RibbonPanel In mApplication.UserInterfaceManager.Ribbons("Drawing").RibbonTabs("id_TabTestPlan").RibbonPanels
            For Each lControl As CommandControl In lPanel.CommandControls
                ' A control with a popup contributes every definition of its popup. A plain button
                ' has an empty Popup, so DefaultIfEmpty yields its own definition instead, and the
                ' Where drops a control that has none.
                For Each lDefinition In lControl.Popup.DefaultIfEmpty(lControl.ControlDefinition).Where(Function(d) d IsNot Nothing)
                    ' For example, "TALRATRA:InventorTestplanAutomation:CmdOptions" becomes the
                    ' key "CmdOptions". Replace removes the prefix text wherever it occurs in the
                    ' name.
                    mControls(lDefinition.InternalName.Replace(Prefix, "")) = lDefinition
                Next
            Next
        Next
        ' Messages raised while activating are discarded, so each test's assertions see only what
        ' its own commands showed.
        mMessages.Clear()
    End Sub

    ''' <summary>
    ''' The next start of the add-in on the same drawing, with its settings read from their files again.
    ''' </summary>
    Private Sub Restart()
        ' The old instance is deactivated before the settings are forgotten. Start(Nothing) then
        ' activates a new instance on the same file, which has to read every setting from its file
        ' again.
        mAddIn.Deactivate()
        ForgetSettings()
        Start(Nothing)
    End Sub

    ''' <summary>
    ''' Executes the button's command while a timer answers the dialogs: a message box is noted as
    ''' "title: text" and closed; any other dialog goes to Answer, and is closed when that returns False or fails.
    ''' </summary>
    Private Sub Run(ByVal Button As String, ByVal Answer As Func(Of Form, Boolean))
        ' Execute only returns after the modal dialogs it opens have closed, so the answering
        ' timer must already run when it is called. CType throws if the key names a control that
        ' is not a ButtonDefinition.
        Answering(Sub() CType(mControls(Button), ButtonDefinition).Execute(), Answer)
    End Sub

    ''' <summary>
    ''' A Windows Forms timer ticks on the thread's message loop, and modal dialogs keep that loop
    ''' pumping. So ticks keep arriving while Action is blocked inside a dialog, however deeply
    ''' nested.
    ''' </summary>
    Private Sub Answering(ByVal Action As Action, ByVal Answer As Func(Of Form, Boolean))
        ' Exceptions raised inside the dispatched answers would end up in the message loop instead
        ' of the test. They are collected here and rethrown once Action has returned.
        Dim lErrors As New List(Of Exception)
        Using lTimer As New Timer With {.Interval = 100}
            AddHandler lTimer.Tick, Sub()
                                        ' Every 100 ms, each visible form not yet being answered
                                        ' is taken. ToList fixes the set first, so the Add side
                                        ' effect runs once per form and closing forms does not
                                        ' change the sequence being looped.
                                        For Each lForm In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso mAnswering.Add(f)).ToList()
                                            ' BeginInvoke moves the answer out of the Tick
                                            ' handler. That way an Answer that clicks a button
                                            ' opening another modal dialog, such as the unlock
                                            ' prompt, does not block further ticks, and the nested
                                            ' dialog gets answered too.
                                            lForm.BeginInvoke(Sub()
                                                                  Try
                                                                      ' On Mono the message box form is a type nested in
                                                                      ' MessageBox. Its text sits in a private field; if
                                                                      ' the field is not found, ?. yields Nothing and CStr
                                                                      ' turns it into an empty string, noting just "title:
                                                                      ' ".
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
                                                                  ' Removed only after handling, so a form that stays
                                                                  ' open is offered to Answer again on a later tick.
                                                                  mAnswering.Remove(lForm)
                                                              End Sub)
                                        Next
                                    End Sub
            lTimer.Start()
            ' Runs on the test's thread inside the Using block, so the timer stops and is disposed
            ' as soon as Action returns.
            Action()
        End Using
        ' All errors from the answers are thrown together, after the timer is gone, with the first
        ' failure kept among them.
        If lErrors.Count > 0 Then Throw New AggregateException(lErrors)
    End Sub

    ''' <summary>
    ''' Searches every descendant in the pre-order of All and takes the first of type T with exactly
    ''' this Name. First throws when there is none, which fails the test with the form left to
    ''' Answering's error handling.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return All(Parent).OfType(Of T)().First(Function(c) c.Name = Name)
    End Function

    ''' <summary>
    ''' Yields each child followed by its own descendants, depth first. The parent itself is not
    ''' included.
    ''' </summary>
    Private Shared Function All(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    ''' <summary>
    ''' The visible controls of the form that a click at their middle does not reach: cut off by a
    ''' container, covered by another control or of no size.
    ''' </summary>
    Private Shared Function Unreachable(ByVal Form As Form) As List(Of String)
        ' A control without a name is reported by its type name, for example "Button". Only
        ' visible controls are checked, because hidden ones are meant to be unreachable.
        Return All(Form).Where(Function(c) c.Visible AndAlso Not Reaches(Form, c)).Select(Function(c) If(c.Name = "", c.GetType().Name, c.Name)).ToList()
    End Function

    Private Shared Function Reaches(ByVal Form As Form, ByVal Target As Control) As Boolean
        ' The middle point uses integer division, so a 75 by 23 control is probed at (37, 11). A
        ' control of no size is probed at its own corner, where no hit test can find it.
        Dim lMiddle = Target.PointToScreen(New System.Drawing.Point(Target.Width \ 2, Target.Height \ 2))
        Dim lHit As Control = Form
        ' Starting at the form, each step takes the visible child under the point, skipping
        ' invisible ones, and descends until no deeper child is found. A point outside a
        ' container's client area finds nothing inside it.
        Dim lNext = lHit.GetChildAtPoint(lHit.PointToClient(lMiddle), GetChildAtPointSkip.Invisible)
        While lNext IsNot Nothing
            lHit = lNext
            lNext = lHit.GetChildAtPoint(lHit.PointToClient(lMiddle), GetChildAtPointSkip.Invisible)
        End While
        ' Hitting a child of the target also counts as reaching it, for example the inner edit box
        ' of a NumericUpDown.
        Return lHit Is Target OrElse Target.Contains(lHit)
    End Function

    ''' <summary>
    ''' Only the top-level nodes are searched, by their exact text, and the first match wins. A
    ''' missing page makes First throw.
    ''' </summary>
    Private Shared Sub ShowPage(ByVal Options As Form, ByVal Name As String)
        Dim lTree = Find(Of TreeView)(Options, "tvNavigation")
        lTree.SelectedNode = lTree.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = Name)
    End Sub

    ''' <summary>
    ''' Answers the unlock prompt with the next of the passwords.
    ''' </summary>
    Private Shared Function Unlock(ByVal Prompt As Form, ByVal Passwords As Queue(Of String)) As Boolean
        ' Dequeue throws when the queue is empty, so a prompt appearing more often than passwords
        ' were given fails the test through Answering's error list. True is returned because OK is
        ' clicked here.
        Find(Of System.Windows.Forms.TextBox)(Prompt, "txtPassword").Text = Passwords.Dequeue()
        Find(Of Button)(Prompt, "btnOK").PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub OptionsPagesSaveTheirFilesOnCloseAndAreReadBackAtTheNextStart()
        ' The shipped test step properties are in use, among them the list "Measuring equipment".
        System.IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(Talratra.Testplan.Common.Properties.SettingsHandler).Assembly.Location), "properties.settings.xml"),
                            Path.Combine(Settings.CommonSettingsPath, "Properties.settings"))
        ' Reading CommonSettingsPath above created a handler before the copied file existed.
        ' Forgetting it makes the add-in's start read Properties.settings.
        ForgetSettings()
        Start()
        ' Set on the handler of the running add-in, so the unlock prompt in the options dialog
        ' checks against this hash.
        Settings.OptionsPassword = PasswordHash.CreateHash("secret")
        Dim lNewFolder As String = Path.Combine(mFolder, "shared")
        Directory.CreateDirectory(lNewFolder)
        ' Both are captured by the answer below. lValueMappings also tells the first mapping
        ' dialog apart from the second, because it is filled between the two.
        Dim lMappingItem As Talratra.Testplan.Common.Export.JALNENORMappingItem = Nothing
        Dim lValueMappings As List(Of Talratra.Testplan.Common.ValueMappingInfo) = Nothing

        Run("CmdOptions", Function(f)
                              ' Each unlock prompt gets a new queue holding just "secret".
                              If f.GetType().Name = "frmUnlock" Then Return Unlock(f, New Queue(Of String)({"secret"}))
                              If f.GetType().Name = "frmJALNENORMapping" Then
                                  ' A field with predefined values is added, then deleted again and Cancel pressed.
                                  If lValueMappings Is Nothing Then
                                      Dim lFields = Find(Of ComboBox)(f, "cmbJALNENORValue")
                                      ' The items are typed Object, so HasPredefindedValues is
                                      ' resolved late, at run time, under the name shown.
                                      lFields.SelectedItem = lFields.Items.Cast(Of Object)().First(Function(v) v.HasPredefindedValues)
                                      Find(Of Button)(f, "btnAdd").PerformClick()
                                      Find(Of Button)(f, "btnOK").PerformClick()
                                  Else
                                      Dim lList = Find(Of ListBox)(f, "lbJALNENORValues")
                                      ' Selects the last entry of the list, the one the first
                                      ' mapping dialog appended.
                                      lList.SelectedIndex = lList.Items.Count - 1
                                      Find(Of Button)(f, "btnDelete").PerformClick()
                                      Find(Of Button)(f, "btnCancel").PerformClick()
                                  End If
                                  Return True
                              End If
                              If f.GetType().Name = "frmProperty" Then
                                  ' The property's last list value is moved up a place.
                                  Find(Of ListView)(f, "lvValues").Items(3).Selected = True
                                  Find(Of Button)(f, "btnMoveUp").PerformClick()
                                  Find(Of Button)(f, "btnOK").PerformClick()
                                  Return True
                              End If
                              ' Admin mode unlocks the licence page; the licence mode needs a restart.
                              Find(Of Button)(f, "btnUnlock").PerformClick()
                              ShowPage(f, "Test step properties")
                              Find(Of ListView)(f, "lvProperties").Items(0).Selected = True
                              Find(Of Button)(f, "btnEditProperty").PerformClick()
                              ShowPage(f, "JALNENOR export")
                              lMappingItem = Find(Of ListView)(f, "lvMapping").Items.Cast(Of Talratra.Testplan.Common.Export.JALNENORMappingItem)().First(Function(i) i.Mapping.Value.HasPredefinedValues)
                              lMappingItem.Selected = True
                              ' The mapping is edited twice. The first dialog adds a value and
                              ' confirms; the second deletes it and cancels. The snapshot taken
                              ' between them must equal the list after the cancel, element by
                              ' element.
                              Find(Of Button)(f, "btnEditMapping").PerformClick()
                              lValueMappings = lMappingItem.Mapping.ValueMappings.ToList()
                              Assert.NotEmpty(lValueMappings)
                              Find(Of Button)(f, "btnEditMapping").PerformClick()
                              Assert.Equal(lValueMappings, lMappingItem.Mapping.ValueMappings)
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
                              ' Closing saves the pages and shows the restart notice asserted
                              ' below. True keeps Answering from closing the form a second time.
                              Find(Of Button)(f, "btnClose").PerformClick()
                              Return True
                          End Function)

        ' Exactly one message is expected, so neither the password check nor the folder check may
        ' have raised an error.
        Assert.Equal({"Information: Some options take effect after a restart of Inventor."}, mMessages)
        ' The common settings files moved along with the path.
        For Each lFile In {"CommonApplication.settings", "Application.settings", "TestplanType.settings", "Table.settings", "TestplanWizard.settings"}
            Assert.True(System.IO.File.Exists(Path.Combine(lNewFolder, lFile)), lFile)
        Next
        ' The types were read anew from there: stamps go on in the type that the type list shows, one of those read.
        Dim lTypes = Talratra.Testplan.Common.TestplanTypes.TestplanTypeHandler.Instance
        ' ListIndex of the type combo box counts from 1, hence the minus 1 into the zero-based
        ' GetAll list. Assert.Same requires the very object read, not an equal copy.
        Assert.Same(lTypes.GetAll()(CType(mControls("CmdSelectTestplanType"), ComboBoxDefinition).ListIndex - 1), lTypes.ActiveType)

        ' After Restart no handler from before survives, so each value asserted below can only
        ' come from what the dialog saved to its files.
        Restart()
        Assert.Equal(lNewFolder, Settings.CommonSettingsPath)
        Assert.True(Settings.SymbolsForActiveSheetOnly)
        Assert.True(Settings.FilterDisplay)
        Assert.False(Settings.LicenseSettings.LocalMode)
        Assert.Equal("localhost", Settings.LicenseSettings.ServerName)
        Assert.Equal(9000, Settings.LicenseSettings.Port)
        Dim lProperties = CType(Settings.GetCustomSettingsHandlerByName("PropertiesSettingsHandler"), Talratra.Testplan.Common.Properties.SettingsHandler)
        ' The order is that of the first property's list after the move up, read back from the
        ' properties file.
        Assert.Equal({"-", "Caliper", "Gauge", "Micrometer"}, lProperties.PropertyDefinitions(0).ListValues.Select(Function(v) v.DisplayName))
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
                                  ' The hash is stored only when the second prompt appears, so the
                                  ' first "secret" is checked against no stored password and
                                  ' refused.
                                  If lPasswords.Count = 2 Then Settings.OptionsPassword = PasswordHash.CreateHash("secret")
                                  ' lLicenceMode is set before the unlock click, so it is never
                                  ' Nothing when a prompt shows. Its state is recorded before each
                                  ' attempt.
                                  lEnabled.Add(lLicenceMode.Enabled)
                                  Return Unlock(f, lPasswords)
                              End If
                              ShowPage(f, "Licence")
                              lLicenceMode = Find(Of RadioButton)(f, "rdbLocalLicense")
                              Find(Of Button)(f, "btnUnlock").PerformClick()
                              lEnabled.Add(lLicenceMode.Enabled)
                              ' False makes Answering close the options dialog without saving.
                              Return False
                          End Function)

        ' Each wrong password is refused with an error and asked again; the right one unlocks the page.
        Assert.Equal({False, False, False, True}, lEnabled)
        Assert.Equal({"Error: The password is not correct.", "Error: The password is not correct."}, mMessages)
    End Sub

    <Fact>
    Public Sub EveryOptionsPageShowsItsControlsAtTheOpeningSize()
        Start()
        Dim lPages As New List(Of String)
        Dim lHidden As New List(Of String)

        Run("CmdOptions", Function(f)
                              Dim lTree = Find(Of TreeView)(f, "tvNavigation")
                              For Each lNode As TreeNode In lTree.Nodes
                                  ' Selecting each top-level node in turn shows its page, and
                                  ' reachability is checked for each page at the size the dialog
                                  ' opened with.
                                  lTree.SelectedNode = lNode
                                  lPages.Add(lNode.Text)
                                  ' Entries read like "Licence: txtServerName", so a failure names
                                  ' both the page and the control.
                                  lHidden.AddRange(Unreachable(f).Select(Function(c) lNode.Text & ": " & c))
                              Next
                              Return False
                          End Function)

        ' The pages are found by their names in the tree.
        Assert.Equal(lPages.Distinct(), lPages)
        Assert.Empty(lHidden)
    End Sub

    <Fact>
    Public Sub TheFirstStartReadsTheShippedCommonSettings()
        Start()
        ' The seed's rows are read, so a first save keeps them in the common settings file.
        Settings.ExportMultiValueSeparator = ","
        ' The file is read from the path of the handler now in use, after the change made the
        ' settings save.
        Dim lFile = System.IO.File.ReadAllText(Path.Combine(Settings.CommonSettingsPath, "CommonApplication.settings"))
        Assert.Contains("<Name>LICENCE_MODE</Name>", lFile)
    End Sub
    <Fact>
    Public Sub PatternTesterParsesAHoleNoteWithTheConfiguredPatterns()
        ' A pattern for bores with a fit ("Ø10 H7": the diameter and its ISO tolerance) and one for threads.
        System.IO.File.WriteAllText(Path.Combine(Settings.CommonSettingsPath, "Pattern.settings"),
            "<PatternSettings>" &
            "<PatternDefinitions><PatternId>1</PatternId><Name>Bore with fit</Name><ObjectType>10</ObjectType><EndMarker>THRU</EndMarker></PatternDefinitions>" &
            "<Conditions><PatternId>1</PatternId><ConditionType>2</ConditionType><Negate>true</Negate><Value>M</Value></Conditions>" &
            "<Elements><PatternId>1</PatternId><Name>Diameter</Name><Position>1</Position><Quantity>0</Quantity><Exported>true</Exported></Elements>" &
            "<Elements><PatternId>1</PatternId><Name>Fit</Name><Position>2</Position><Quantity>0</Quantity><Exported>false</Exported><Tolerance>true</Tolerance></Elements>" &
            "<Calculations><PatternId>1</PatternId><Name>Radius</Name><ValuePattern>{Diameter_VALUE}</ValuePattern></Calculations>" &
            "<PatternDefinitions><PatternId>2</PatternId><Name>Thread</Name><ObjectType>10</ObjectType></PatternDefinitions>" &
            "<Conditions><PatternId>2</PatternId><ConditionType>2</ConditionType><Negate>false</Negate><Value>M</Value></Conditions>" &
            "</PatternSettings>")
        Start("<DrawingDocument><Sheet Name=""Sheet:1"" Width=""42"" Height=""29.7""><DrawingView Name=""Front"" Position=""14 15"" Width=""18"" Height=""10""><DrawingCurve Start=""6 11"" End=""22 11"" /></DrawingView>" &
              "<HoleThreadNote Name=""Bore"" View=""Front"" CurveOne=""0"" Position=""30 21"" Text=""Ø10 H7 THRU"" FormattedHoleThreadNote=""&lt;HoleDiameter&gt;Ø10&lt;/HoleDiameter&gt; H7 THRU"" ModelValue=""1"" Precision=""0"" /></Sheet></DrawingDocument>")
        Dim lDocument = CType(mApplication.ActiveDocument, DrawingDocument)
        ' The hole note is selected before the command runs, so the pattern tester works on its
        ' text.
        lDocument.SelectSet.Select(lDocument.ActiveSheet.DrawingNotes.HoleThreadNotes(1))
        ' Stored on the running handler; each unlock prompt below gets a new queue with "secret".
        Settings.OptionsPassword = PasswordHash.CreateHash("secret")
        Dim lMatching, lNotMatching, lValues, lConditions As String
        Dim lHidden As New List(Of String)

        Run("CmdDebug", Function(f)
                            ' The dialogs arrive nested: maintenance, then the pattern tester,
                            ' then the unlock prompt, then the save-as input box. Each is
                            ' recognised by its type name.
                            Select Case f.GetType().Name
                                Case "frmMaintenance"
                                    Find(Of Button)(f, "btnShowPatternTester").PerformClick()
                                    Return True
                                Case "frmUnlock"
                                    Return Unlock(f, New Queue(Of String)({"secret"}))
                                Case "frmTestPatternParser"
                                    Find(Of Button)(f, "btnSearchPattern").PerformClick()
                                    ' Each combo box is expected to hold a single pattern. The "|"
                                    ' join would show any extra one.
                                    lMatching = String.Join("|", Find(Of ComboBox)(f, "cmbMatchingPatterns").Items.Cast(Of Object)())
                                    lNotMatching = String.Join("|", Find(Of ComboBox)(f, "cmbNotMatchingPattern").Items.Cast(Of Object)())
                                    ' Rows renders each row's cell texts joined by spaces and the
                                    ' rows by "|". For example, the Radius row's cells "Radius",
                                    ' "10", three empty ones and "0" give "Radius 10    0".
                                    lValues = Rows(Find(Of ListView)(f, "lvValues"))
                                    lConditions = Rows(Find(Of ListView)(f, "lvConditionResult"))
                                    lHidden = Unreachable(f)
                                    ' Unlocked, the shown pattern is saved as a copy under the name asked for.
                                    Find(Of Button)(f, "btnUnlock").PerformClick()
                                    Find(Of Button)(f, "btnSaveAs").PerformClick()
                                    ' False closes the tester once Save as has returned.
                                    Return False
                            End Select
                            ' The input box of "Save as".
                            All(f).OfType(Of System.Windows.Forms.TextBox)().Single().Text = "Bore copy"
                            All(f).OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
                            Return True
                        End Function)

        Assert.Equal("Bore with fit", lMatching)
        Assert.Equal("Thread", lNotMatching)
        Assert.Equal("Diameter 10 H7 0 0.015 0|Radius 10    0", lValues)
        Assert.Equal("Contains Character M False False", lConditions)
        Assert.Empty(lHidden)
        ' Restart makes the pattern list come back from the saved file, including the copy.
        Restart()
        Assert.Equal({"Bore with fit", "Thread", "Bore copy"}, Talratra.Testplan.PatternSettingsHandler.GetHandler().PatternDefinitionList.Select(Function(p) p.Name))
        ' The copy keeps the calculation.
        Assert.Equal({"Radius"}, Talratra.Testplan.PatternSettingsHandler.GetHandler().PatternDefinitionList(2).Calculations.Select(Function(c) c.Name))
        ' A number directly followed by a signed one ("Ø10+0.1") stays whole: the diameter and the radius calculated from it are 10.
        Dim lPattern = Talratra.Testplan.PatternSettingsHandler.GetHandler().PatternDefinitionList(0)
        Assert.Equal({"10", "10"}, lPattern.Parse("Ø10+0.1 THRU", "", Nothing, Nothing).Select(Function(v) v.Value))
    End Sub

    Private Shared Function Rows(ByVal List As ListView) As String
        Return String.Join("|", List.Items.Cast(Of ListViewItem)().Select(
                           Function(i) String.Join(" ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))))
    End Function
    <Fact>
    Public Sub UpgradeTurnsTheStampsOfAnOldDrawingIntoTestStepsAfterSavingACopy()
        ' An old drawing: stamps and numbered objects, no PROJECT. Stamp 1 belongs to the dimension, stamp 2
        ' to no object; the note's number 3 has no stamp.
        Dim lCopy As String = Path.Combine(Path.GetTempPath(), "InventorOptionsTests.Old.idw")
        System.IO.File.Delete(lCopy)
        Start("<DrawingDocument><Sheet Name=""Sheet:1"" Width=""42"" Height=""29.7"">" &
              "<DrawingView Name=""Front"" Position=""14 15"" Width=""18"" Height=""10""><DrawingCurve Start=""6 11"" End=""22 11"" /><DrawingCurve Start=""6 19"" End=""22 19"" /></DrawingView>" &
              "<LinearGeneralDimension Name=""Height"" View=""Front"" CurveOne=""0"" CurveTwo=""1"" Position=""24 15"" Text=""80"" ModelValue=""8"" Precision=""0"" TolerancePrecision=""1"" ToleranceType=""2"" Upper=""0.01"" Lower=""-0.01"" DimensionType=""2"">" &
              Numbered("<Attribute Name=""NUMBER"" ValueType=""3"" Value=""1"" />") & "</LinearGeneralDimension>" &
              "<GeneralNote Name=""Note"" Position=""6 4"" Text=""Deburred"">" & Numbered("<Attribute Name=""NUMBER"" ValueType=""3"" Value=""3"" />") & "</GeneralNote>" &
              Stamp(1, 26, "Height", "") & Stamp(2, 10, "Check", "Visual inspection") &
              "</Sheet></DrawingDocument>", "InventorOptionsTests.Old.idw")
        Dim lDocument = CType(mApplication.ActiveDocument, DrawingDocument)
        Dim lUpgradeOffered As New List(Of Boolean)
        ' Returns an Answer that, on the maintenance form, records whether Upgrade is enabled and
        ' clicks the given button. Any other dialog gets False and is closed.
        Dim lMaintenance = Function(Action As String) Function(f As Form)
                                                          If f.GetType().Name <> "frmMaintenance" Then Return False
                                                          lUpgradeOffered.Add(Find(Of Button)(f, "btnUpgradeFile").Enabled)
                                                          Find(Of Button)(f, Action).PerformClick()
                                                          Return True
                                                      End Function

        ' The first run upgrades; the second, after the reset, records that upgrade is no longer
        ' offered.
        Run("CmdDebug", lMaintenance("btnUpgradeFile"))

        Assert.Equal({"Information: The testplan of this drawing has been upgraded." & System.Environment.NewLine & "Please check the stamps."}, mMessages)
        Assert.True(System.IO.File.Exists(lCopy))
        ' The steps are read from the drawing's project and sorted by number. Stamp 1 becomes a
        ' dimension step and stamp 2, which belongs to no object, becomes a text step with its
        ' value.
        Dim lSteps = New Talratra.Testplan.ProjectHandler(mApplication).GetProject().TestSteps.OrderBy(Function(t) t.Number).ToList()
        Assert.Equal({1, 2}, lSteps.Select(Function(t) t.Number))
        Assert.IsType(Of TestStepDimension)(lSteps(0))
        Assert.Equal("Visual inspection", Assert.IsType(Of TestStepText)(lSteps(1)).Text)
        Assert.All(lSteps, Sub(t) Assert.Equal(1, t.Page))
        ' The note's set is still found but holds no attributes any more.
        Assert.Equal(0, lDocument.ActiveSheet.DrawingNotes(1).AttributeSets("TPAUTOMATION").Count)

        ' The upgraded drawing is offered no upgrade; resetting the dimension removes its attributes.
        Dim lDimension = lDocument.ActiveSheet.DrawingDimensions(1)
        lDocument.SelectSet.Select(lDimension)
        Run("CmdDebug", lMaintenance("btnResetElement"))
        ' One entry per maintenance run: enabled for the old drawing, disabled once it has been
        ' upgraded.
        Assert.Equal({True, False}, lUpgradeOffered)
        ' Resetting the dimension removes its whole attribute set, not just the values in it.
        Assert.False(lDimension.AttributeSets.NameIsUsed("TPAUTOMATION"))
    End Sub

    ''' <summary>
    ''' Wraps the given attributes in the TPAUTOMATION attribute set that the old drawings carry.
    ''' </summary>
    Private Shared Function Numbered(ByVal Attributes As String) As String
        Return "<AttributeSet Name=""TPAUTOMATION"">" & Attributes & "</AttributeSet>"
    End Function

    ''' <summary>
    ''' A stamp of the old add-in: the sub number in its name, the element's name, class and value in its attributes.
    ''' </summary>
    Private Shared Function Stamp(ByVal Number As Integer, ByVal X As Integer, ByVal Name As String, ByVal Value As String) As String
        ' For example, Stamp(2, 10, "Check", "Visual inspection") gives the symbol "VDA_Stamp_2"
        ' at "10 17", with NUMBER 2, NAME "Check", MULTIVALUE 1 and VALUE "Visual inspection".
        Return "<SketchedSymbol Definition=""VDA_Stamp_" & Number & """ Position=""" & X & " 17"">" & Numbered(
            "<Attribute Name=""NUMBER"" ValueType=""1"" Value=""" & Number & """ /><Attribute Name=""NAME"" ValueType=""3"" Value=""" & Name & """ />" &
            "<Attribute Name=""MULTIVALUE"" ValueType=""1"" Value=""1"" /><Attribute Name=""VALUE"" ValueType=""3"" Value=""" & Value & """ />") & "</SketchedSymbol>"
    End Function

    <Fact>
    Public Sub InfoShowsTheUnlicensedStateAndRegisterKeepsTheLicenceFileForTheNextStart()
        Start()
        ' The file only has to exist. The test checks that its path is kept for the next start.
        Dim lLicenceFile As String = Path.Combine(mFolder, "Talratra.lic")
        System.IO.File.WriteAllText(lLicenceFile, "licence")
        Dim lState, lVersion As String
        Dim lRequestCode As Boolean

        Run("CmdInfo", Function(f)
                           If f.GetType().Name = "frmInfo" Then
                               lState = Find(Of System.Windows.Forms.TextBox)(f, "txtState").Text
                               lVersion = Find(Of Label)(f, "lblBuild").Text
                               lRequestCode = Find(Of Button)(f, "btnRequestCode").Visible
                               ' Register opens the open-file dialog, which the lines below
                               ' answer. False then closes the info form.
                               Find(Of Button)(f, "btnRegister").PerformClick()
                               Return False
                           End If
                           ' The file dialog: the file name box and the Open button.
                           All(f).OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = lLicenceFile
                           All(f).OfType(Of Button)().Single(Function(b) b.Text = "Open").PerformClick()
                           Return True
                       End Function)

        ' The add-in runs unlicensed (local mode, the licence check never passed).
        Assert.Equal("No licence", lState)
        Assert.Equal("Version " & GetType(Talratra.Testplan.AddInApplication).Assembly.GetName().Version.ToString(), lVersion)
        Assert.True(lRequestCode)
        Assert.Equal({"Information: Please restart Inventor for the change to take effect."}, mMessages)
        Restart()
        ' After Restart the licence file path can only come from the saved settings.
        Assert.Equal(lLicenceFile, Settings.LicenseSettings.LicenseFile)
    End Sub
End Class
