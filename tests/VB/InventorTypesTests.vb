Imports System.IO
Imports System.Runtime.InteropServices
Imports Inventor
Imports Talratra.Testplan
Imports Talratra.Testplan.Common.Project
Imports Talratra.Testplan.Common.TestplanTypes
Imports TypeSettings = Talratra.Testplan.Common.TestplanTypes.SettingsHandler

''' <summary>
''' The Inventor add-in's test plan types, project parameters, copy and table jobs, run from the add-in's start in
''' the host stand-in (licensed commands behind the licence check: their button definitions are executed).
''' </summary>
Public Class InventorTypesTests

    ''' <summary>
    ''' Stripped from each control definition's InternalName in Start, so tests look commands up by
    ''' short names such as "CmdCreateStamp".
    ''' </summary>
    Private Const Prefix As String = "TALRATRA:InventorTestplanAutomation:"

    ''' <summary>Two sheets; a toleranced and an untoleranced dimension; a drawing and a part property.</summary>
    Private Const Drawing As String =
        "<DrawingDocument><PropertySet Name=""User"" InternalName=""{D5CDD505-2E9C-101B-9397-08002B2CF9AE}""><Property Name=""Order"" Value=""4711"" /></PropertySet>" &
        "<Layer Name=""Stamps B"" /><PartDocument FullFileName=""Shaft.ipt""><PropertySet Name=""Design"" InternalName=""{32853F0F-3444-11D1-9E93-0060B03C1CA6}""><Property Name=""Material"" Value=""S235"" /></PropertySet></PartDocument>" &
        "<Sheet Name=""Sheet:1"" Width=""42"" Height=""29.7""><DrawingView Name=""Front"" Position=""14 15"" Width=""18"" Height=""10"">" &
        "<DrawingCurve Start=""6 11"" End=""22 11"" /><DrawingCurve Start=""22 11"" End=""22 19"" /><DrawingCurve Start=""6 19"" End=""22 19"" /><DrawingCurve Start=""6 11"" End=""6 19"" /></DrawingView>" &
        "<LinearGeneralDimension Name=""Height"" View=""Front"" CurveOne=""0"" CurveTwo=""2"" Position=""24 15"" Text=""80"" ModelValue=""8"" Precision=""0"" TolerancePrecision=""1"" ToleranceType=""2"" Upper=""0.01"" Lower=""-0.01"" DimensionType=""2"" />" &
        "<LinearGeneralDimension Name=""Length"" View=""Front"" CurveOne=""3"" CurveTwo=""1"" Position=""14 21"" Text=""160"" ModelValue=""16"" Precision=""0"" DimensionType=""1"" />" &
        "</Sheet><Sheet Name=""Sheet:2"" Width=""42"" Height=""29.7"" /></DrawingDocument>"

    Private mApplication As Inventor.Application
    Private mAddIn As ApplicationAddInServer
    Private mDocument As DrawingDocument
    ''' <summary>
    ''' Keyed by InternalName without Prefix and filled once in Start; a later definition with the
    ''' same short name overwrites an earlier one.
    ''' </summary>
    Private mControls As New Dictionary(Of String, ControlDefinition)
    ''' <summary>
    ''' Collects the caption of every message box answered and the text of any exception thrown
    ''' while answering; tests count these entries.
    ''' </summary>
    Private mMessages As New List(Of String)
    ''' <summary>
    ''' Finish trims this list back to its first type, so tests may append types freely.
    ''' </summary>
    Private mTypes As TypeSettings

    ''' <summary>
    ''' Opens the drawing, creates the add-in by its ProgId, activates it and collects its Drawing ribbon controls.
    ''' </summary>
    Private Sub Start()
        ' Rewritten on every Start, so each test opens the drawing in its initial state with no
        ' sketched symbols.
        Dim lFile As String = Path.Combine(Path.GetTempPath(), "InventorTypesTests.idw.xml")
        System.IO.File.WriteAllText(lFile, Drawing)
        mApplication = New Inventor.Application()
        mDocument = CType(mApplication.Open(lFile), DrawingDocument)
        ' Finds the add-in class by its ProgId; Single throws if no type, or more than one,
        ' carries that ProgId.
        Dim lType As Type = GetType(AddInApplication).Assembly.GetTypes().Single(
            Function(t) t.GetCustomAttributes(GetType(ProgIdAttribute), False).Cast(Of ProgIdAttribute)().Any(
                Function(p) p.Value = "Talratra.Testplan.Inventor.StandardAddInServer"))
        mAddIn = CType(Activator.CreateInstance(lType), ApplicationAddInServer)
        ' Activation runs through Answering with no form handler, so a message box shown during
        ' activation is noted and answered instead of blocking. The True argument is Activate's
        ' first-time flag.
        Answering(Sub() mAddIn.Activate(New ApplicationAddInSite(mApplication), True), Nothing)
        ' Signals that the drawing environment has become active before the ribbon is read.
        mApplication.UserInterfaceManager.UserInterfaceEvents.RaiseEnvironmentChange("DLxDrawingEnvironment", EnvironmentStateEnum.kActivateEnvironmentState)
        For Each lPanel As RibbonPanel In mApplication.UserInterfaceManager.Ribbons("Drawing").RibbonTabs("id_TabTestPlan").RibbonPanels
            For Each lControl As CommandControl In lPanel.CommandControls
                ' A control with a popup contributes each of the popup's definitions.
                ' DefaultIfEmpty falls back to the control's own definition when the popup is
                ' empty, and Where drops Nothing entries.
                For Each lDefinition In lControl.Popup.DefaultIfEmpty(lControl.ControlDefinition).Where(Function(d) d IsNot Nothing)
                    mControls(lDefinition.InternalName.Replace(Prefix, "")) = lDefinition
                Next
            Next
        Next
        ' Fetches the type settings by name from the shared settings handler; CType fails if the
        ' handler under that name is of another type.
        mTypes = CType(Testplan.SettingsHandler.GetHandler().GetCustomSettingsHandlerByName(TypeSettings.SETTINGSHANDLER_NAME), TypeSettings)
    End Sub

    ''' <summary>
    ''' Ends the add-in, drops the test plan types a test added and makes the first type the active one again.
    ''' </summary>
    Private Sub Finish()
        ' Keeps only the first type. With one type this removes zero entries; with an empty list
        ' Count - 1 is -1 and RemoveRange throws, so the list must hold at least one type.
        mTypes.TestplanTypes.RemoveRange(1, mTypes.TestplanTypes.Count - 1)
        mTypes.Save()
        ' Runs after Save, so the active type is the entry that survives.
        TestplanTypeHandler.Instance.ActiveType = mTypes.TestplanTypes(0)
        mAddIn.Deactivate()
    End Sub

    ''' <summary>
    ''' Runs the action while a timer answers the topmost open form: message boxes are noted and answered Yes
    ''' (or closed), any other form goes to Answer, which also gets Nothing while no form is open. The answer is
    ''' posted, so that a dialog it opens is answered from the timer again, and dropped once the action is over.
    ''' </summary>
    Private Sub Answering(ByVal Action As Action, ByVal Answer As Action(Of Form))
        ' lPending allows at most one posted callback in flight. lDone makes callbacks that are
        ' still queued do nothing once the action has returned.
        Dim lPending, lDone As Boolean
        ' A Windows Forms timer ticks from the UI thread's message loop. It therefore fires only
        ' while the action pumps messages, such as while a modal dialog is shown.
        Using lTimer As New Timer With {.Interval = 100}
            AddHandler lTimer.Tick,
                Sub()
                    ' Skips ticks while an earlier post has not yet run, so slow answers do not
                    ' pile up.
                    If lPending Then Return
                    lPending = True
                    Threading.SynchronizationContext.Current.Post(
                        Sub(state)
                            ' Cleared before answering, so that if the answer opens a modal
                            ' dialog, ticks from the nested message loop can post again and answer
                            ' that dialog.
                            lPending = False
                            If lDone Then Return
                            ' The last visible open form is the most recently opened one. When
                            ' none is open this yields Nothing, which Answer also receives.
                            Dim lForm As Form = System.Windows.Forms.Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
                            Try
                                ' A form whose type is nested in MessageBox counts as a message
                                ' box.
                                If lForm IsNot Nothing AndAlso lForm.GetType().DeclaringType Is GetType(MessageBox) Then
                                    mMessages.Add(lForm.Text)
                                    ' Compares button text with "&" mnemonic markers removed. A
                                    ' box without a Yes button, for example one with only OK, is
                                    ' closed instead.
                                    Dim lYes = All(Of Button)(lForm).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                    If lYes IsNot Nothing Then lYes.PerformClick() Else lForm.Close()
                                ElseIf Answer IsNot Nothing Then
                                    Answer(lForm)
                                End If
                            Catch ex As Exception
                                ' Exceptions from answering are recorded rather than thrown, and
                                ' the form is closed so the action can return.
                                mMessages.Add(ex.ToString())
                                lForm?.Close()
                            End Try
                        End Sub, Nothing)
                End Sub
            lTimer.Start()
            Try
                Action()
            Finally
                ' Set in Finally so that lDone is set even when the action throws. A post still
                ' queued after the timer is disposed then does nothing.
                lDone = True
            End Try
        End Using
    End Sub

    Private Shared Function All(Of T As Control)(ByVal Parent As Control) As IEnumerable(Of T)
        ' Direct children of type T come first, then each child's matches, searched recursively. A
        ' matching control is also searched below itself.
        Return Parent.Controls.OfType(Of T)().Concat(Parent.Controls.Cast(Of Control)().SelectMany(Function(c) All(Of T)(c)))
    End Function

    Private Shared Function Find(Of T As Control)(ByVal Form As Form, ByVal Name As String) As T
        ' Controls.Find with True searches all descendants. Single throws unless exactly one
        ' control has that name, and CType fails if it is not a T.
        Return CType(Form.Controls.Find(Name, True).Single(), T)
    End Function

    Private Sub Execute(ByVal Command As String, Optional ByVal Answer As Action(Of Form) = Nothing)
        ' Command is the short name without Prefix. The cast admits only button definitions, so
        ' combo boxes are driven directly instead.
        Answering(Sub() CType(mControls(Command), ButtonDefinition).Execute(), Answer)
    End Sub

    ''' <summary>Selects the dimension and runs Create stamp on it; returns its stamp.</summary>
    Private Function Stamp(ByVal Dimension As String) As SketchedSymbol
        ' Clearing first makes the dimension the only selected item the command sees.
        mDocument.SelectSet.Clear()
        mDocument.SelectSet.Select(mDocument.ActiveSheet.DrawingDimensions(Dimension))
        ' ToList snapshots the existing stamps. Except then yields only the new one, and Single
        ' requires the command to create exactly one.
        Dim lBefore = Stamps().ToList()
        ' If the create-stamp dialog appears, its "Save" button is clicked; on ticks with no form
        ' open the answer does nothing.
        Execute("CmdCreateStamp", Sub(f) If f IsNot Nothing Then All(Of Button)(f).FirstOrDefault(Function(b) b.Text = "Save")?.PerformClick())
        Return Stamps().Except(lBefore).Single()
    End Function

    Private Function Stamps() As IEnumerable(Of SketchedSymbol)
        ' Gathers the sketched symbols of every sheet, so a stamp placed on Sheet:2 would also
        ' count.
        Return mDocument.Sheets.Cast(Of Sheet)().SelectMany(Function(s) s.SketchedSymbols.Cast(Of SketchedSymbol)())
    End Function

    Private Shared Function Attribute(ByVal Symbol As SketchedSymbol, ByVal Name As String) As Object
        Return Symbol.AttributeSets("TPAUTOMATION")(Name).Value
    End Function

    ''' <summary>The project of a type as the add-in's own project handler decodes it from the PROJECT attribute.</summary>
    Private Function Project(ByVal Key As String) As Common.Project.Project
        ' A fresh ProjectHandler on every call reads what is currently stored in the document, so
        ' each call sees the latest saved state.
        Return New ProjectHandler(mApplication).GetProject(Key)
    End Function

    ''' <summary>Adds a second test plan type "B" on the layer "Stamps B" with a larger stamp, as the options page saves it.</summary>
    Private Function AddType() As TestplanType
        Dim lType As New TestplanType With {.Key = "B", .DisplayName = "Second", .Layer = "Stamps B"}
        lType.StampDefinition.Radius = 0.5
        ' Saved so the add-in sees the new type; Finish removes it again.
        mTypes.TestplanTypes.Add(lType)
        mTypes.Save()
        Return lType
    End Function

    <Fact>
    Public Sub SelectTestplanTypeStampsOnItsLayerWithItsStyleAndNumbers()
        Start()
        Try
            Dim lCombo = CType(mControls("CmdSelectTestplanType"), ComboBoxDefinition)
            Dim lFirst = Stamp("Height")
            AddType()
            ' After AddType the combo box lists both types in settings order, so the add-in picked
            ' up the saved type without being restarted.
            Assert.Equal({mTypes.TestplanTypes(0).DisplayName, "Second"}, lCombo.Items)

            ' Choose(2) selects "Second", so item numbers start at 1.
            lCombo.Choose(2)
            Dim lSecond = Stamp("Length")

            Assert.Equal("B", Attribute(lSecond, "TESTPLANTYPE"))
            ' Numbering is kept per type: the first stamp of B gets 1, although the first type
            ' already has a stamp.
            Assert.Equal(1, Attribute(lSecond, "NUMBER"))
            Assert.StartsWith("VDA_Stamp_B_", lSecond.Name)
            Assert.Equal("Stamps B", lSecond.Layer.Name)
            ' Each type gets its own stamp definition, which carries that type's text style.
            Assert.NotEqual(lFirst.Definition.Name, lSecond.Definition.Name)
            Assert.Equal("TALRATRA.TESTPLAN.B", lSecond.Definition.Sketch.TextBoxes(1).Style.Name)
            ' Each project holds exactly one step: B holds Length and the first type holds Height.
            Assert.Single(Project("B").TestSteps)
            Assert.Single(Project(mTypes.TestplanTypes(0).Key).TestSteps)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub EditTestplanTypesAddsATypeToTheComboBox()
        Start()
        ' Kept so that Finally restores the options password.
        Dim lPassword As String = Testplan.SettingsHandler.GetHandler().OptionsPassword
        Try
            ' Stores the hash of "admin", so the unlock dialog accepts "admin" typed in below.
            Testplan.SettingsHandler.GetHandler().OptionsPassword = Talratra.Security.PasswordHash.CreateHash("admin")
            Dim lUnlocked, lAdded As Boolean
            Execute("CmdEditTestplanTypes",
                    Sub(f)
                        If f Is Nothing Then Return
                        Select Case f.Name
                            Case "frmUnlock"
                                Find(Of System.Windows.Forms.TextBox)(f, "txtPassword").Text = "admin"
                                lUnlocked = True
                                Find(Of Button)(f, "btnOK").PerformClick()
                            Case "frmOptions"
                                Dim lNew = All(Of Button)(f).FirstOrDefault(Function(b) b.Text = "New")
                                ' The first frmOptions tick asks to unlock and the frmUnlock tick
                                ' enters the password. The next options tick adds and names a
                                ' type, and the one after that closes the form.
                                If Not lUnlocked Then
                                    Find(Of Button)(f, "btnUnlock").PerformClick()
                                ElseIf Not lAdded Then
                                    lAdded = True
                                    lNew.PerformClick()
                                    ' Takes the second text box of the single TableLayoutPanel
                                    ' beside the New button's container as the name field; the
                                    ' step depends on that layout.
                                    Dim lName = lNew.Parent.Parent.Controls.OfType(Of TableLayoutPanel)().Single().Controls.OfType(Of System.Windows.Forms.TextBox)().ElementAt(1)
                                    lName.Text = "Incoming inspection"
                                Else
                                    Find(Of Button)(f, "btnClose").PerformClick()
                                End If
                        End Select
                    End Sub)

            Assert.Contains("Incoming inspection", CType(mControls("CmdSelectTestplanType"), ComboBoxDefinition).Items)
            ' The added type is saved with key "A" and the typed display name.
            Assert.Contains(mTypes.TestplanTypes, Function(t) t.DisplayName = "Incoming inspection" AndAlso t.Key = "A")
        Finally
            Testplan.SettingsHandler.GetHandler().OptionsPassword = lPassword
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub ToggleLayerHidesAndShowsTheStampLayer()
        Start()
        Try
            AddType()
            CType(mControls("CmdSelectTestplanType"), ComboBoxDefinition).Choose(2)
            Stamp("Height")
            Dim lLayer As Layer = mDocument.StylesManager.Layers("Stamps B")

            ' Uses the command's registered short name, spelled "CmdToogleLayer".
            Execute("CmdToogleLayer")
            Assert.False(lLayer.Visible)
            ' Toggling the layer leaves the first sheet (Sheets is 1-based) active.
            Assert.Same(mDocument.Sheets(1), mDocument.ActiveSheet)
            Execute("CmdToogleLayer")
            Assert.True(lLayer.Visible)
        Finally
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub CopyToTestplanCopiesStampsStepsAndProjectParameters()
        Start()
        ' The shared definition list is changed in place; Finally removes the entry added here.
        Dim lDefinitions = CType(Testplan.SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("ProjectSettingsHandler"), Common.Project.SettingsHandler).ParameterDefinitionList
        Try
            ' A text parameter with an empty last argument; ORDER and MATERIAL in the next test
            ' put export property keys there instead.
            lDefinitions.Add(New ParameterDefinition("INSPECTOR", "Inspector", EnumParameterType.Text, "", SourceType.GetByKey(-1), 0, ""))
            Stamp("Height")
            Stamp("Length")
            Dim lProject = Project(mTypes.TestplanTypes(0).Key)
            ' Single holds because INSPECTOR is the only parameter definition present.
            lProject.ProjectParameters.Single().Value = "J. Doe"
            ' Saved under the first type's key before copying, so the copy has a value to take
            ' over.
            Call New ProjectHandler(mApplication).SaveProject(lProject, mTypes.TestplanTypes(0).Key)
            AddType()

            Execute("CopyToTestplan",
                    Sub(f)
                        If f Is Nothing Then Return
                        ' Index 1 is the second target entry, which the assertions below show
                        ' lands in type B.
                        Find(Of ComboBox)(f, "cmbTargetTestplan").SelectedIndex = 1
                        Find(Of CheckBox)(f, "chkCopyProjectParameter").Checked = True
                        Find(Of Button)(f, "btnOK").PerformClick()
                    End Sub)

            Dim lCopies = Stamps().Where(Function(s) CStr(Attribute(s, "TESTPLANTYPE")) = "B").ToList()
            ' The two copies are numbered 1 and 2 within B; the order of the stamps does not
            ' matter.
            Assert.Equal({1, 2}, lCopies.Select(Function(s) CInt(Attribute(s, "NUMBER"))).OrderBy(Function(n) n))
            ' 4 is the 2 original stamps plus 2 copies, so copying keeps the originals.
            Assert.Equal(4, Stamps().Count())
            Assert.Equal(2, Project("B").TestSteps.Count)
            Assert.Equal("J. Doe", Project("B").ProjectParameters.Single().Value)
            ' Copying to another type leaves the active type unchanged.
            Assert.Same(mTypes.TestplanTypes(0), TestplanTypeHandler.Instance.ActiveType)
        Finally
            lDefinitions.RemoveAll(Function(d) d.Key = "INSPECTOR")
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub ProjectParametersAreSavedAndRefreshedFromTheDocumentProperties()
        Start()
        Dim lSettings = Testplan.SettingsHandler.GetHandler()
        Dim lDefinitions = CType(lSettings.GetCustomSettingsHandlerByName("ProjectSettingsHandler"), Common.Project.SettingsHandler).ParameterDefinitionList
        ' The Key values here are the last arguments of the ORDER and MATERIAL definitions. Order
        ' is read from the drawing's property set and Material from the part's.
        Dim lProperties = {New ExportPropertyInfo With {.Name = "Order", .Key = "D_UD_ORDER", .PropertySet = PropertySetDefinition.GetByName("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"), .Source = PropertySource.GetByType(EnumPropertySourceType.Drawing)},
                           New ExportPropertyInfo With {.Name = "Material", .Key = "P_DT_MATERIAL", .PropertySet = PropertySetDefinition.GetByName("{32853F0F-3444-11D1-9E93-0060B03C1CA6}"), .Source = PropertySource.GetByType(EnumPropertySourceType.PartAssembly)}}
        Try
            lSettings.ExportProperties.AddRange(lProperties)
            lDefinitions.Add(New ParameterDefinition("INSPECTOR", "Inspector", EnumParameterType.Text, "", SourceType.GetByKey(-1), 0, ""))
            lDefinitions.Add(New ParameterDefinition("ORDER", "Order", EnumParameterType.Text, "", SourceType.GetByKey(-1), 1, "D_UD_ORDER"))
            lDefinitions.Add(New ParameterDefinition("MATERIAL", "Material", EnumParameterType.Text, "", SourceType.GetByKey(-1), 2, "P_DT_MATERIAL"))

            ' The user types the inspector and overwrites the order; Refresh (answered Yes) takes the order from the drawing again.
            Dim lStep As Integer
            Execute("CmdProjectParameter",
                    Sub(f)
                        If f Is Nothing Then Return
                        Dim lBoxes = All(Of System.Windows.Forms.TextBox)(f.Controls.Find("gridParameter", True).Single()).ToList()
                        lStep += 1
                        ' On the first tick the inspector and an overwritten order are filled in,
                        ' then Refresh is clicked; its confirmation is answered Yes by Answering.
                        ' OK is clicked on the next tick.
                        If lStep = 1 Then
                            lBoxes(0).Text = "J. Doe"
                            lBoxes(1).Text = "typed"
                            Find(Of Button)(f, "btnRefresh").PerformClick()
                        ElseIf lStep = 2 Then
                            Find(Of Button)(f, "btnOK").PerformClick()
                        End If
                    End Sub)

            ' Exactly one message must follow the first noted one.
            Assert.Single(mMessages.Skip(1))
            ' Keyed by definition key; ToDictionary throws if two parameters share a key.
            Dim lValues = Project(mTypes.TestplanTypes(0).Key).ProjectParameters.ToDictionary(Function(p) p.Definition.Key, Function(p) CStr(p.Value))
            Assert.Equal("J. Doe", lValues("INSPECTOR"))
            ' "4711" replaced "typed", so Refresh overwrote the typed order with the drawing
            ' property.
            Assert.Equal("4711", lValues("ORDER"))
            Assert.Equal("S235", lValues("MATERIAL"))
        Finally
            lDefinitions.RemoveAll(Function(d) {"INSPECTOR", "ORDER", "MATERIAL"}.Contains(d.Key))
            ' Removes by reference exactly the two objects added above.
            lSettings.ExportProperties.RemoveAll(Function(p) lProperties.Contains(p))
            Finish()
        End Try
    End Sub

    <Fact>
    Public Sub CreateTablePlacesTheStepsWithCommonTolerancesAtTheClickedPoint()
        Start()
        ' The TESTPLAN definition from the settings is changed in place, so Finally resets
        ' SwitchColumnsRows.
        Dim lDefinition = CType(Testplan.SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("TableSettingsHandler"),
                                Common.Tables.SettingsHandler).TableDefinitionList.Single(Function(d) d.TableID = "TESTPLAN")
        Try
            Stamp("Height")
            Stamp("Length")
            ' The same definition, then transposed; the untoleranced length takes ISO 2768-m.
            For Each lTransposed In {False, True}
                lDefinition.SwitchColumnsRows = lTransposed
                Execute("CmdCreateTable",
                        Sub(f)
                            If f IsNot Nothing Then
                                ' Assigns the same definition object, so the SwitchColumnsRows
                                ' value set above applies.
                                Find(Of ComboBox)(f, "cmbTableDefinition").SelectedItem = lDefinition
                                Find(Of CheckBox)(f, "chkAddTolerances").Checked = True
                                Find(Of ComboBox)(f, "cmbCommonTolerances").SelectedIndex = 1
                                Find(Of Button)(f, "btnOK").PerformClick()
                            Else
                                mApplication.CommandManager.ActiveInteraction?.Click(MouseButtonEnum.kLeftMouseButton, New Point2d(30, 20), Nothing)
                            End If
                        End Sub)
            Next

            Dim lTables = mDocument.ActiveSheet.CustomTables.Cast(Of CustomTable)().ToList()
            ' Height's Upper 0.01 and Lower -0.01 appear as 0.1 and -0.1 with one decimal
            ' (TolerancePrecision 1), the same factor of ten as ModelValue 8 to text 80. Length
            ' shows three decimals.
            Assert.Equal({"No.|Name|Nominal value|Lower deviation|Upper deviation", "1||80.0|-0.1|0.1", "2||160.000|-0.500|0.500"}, Lines(lTables(0)))
            Assert.Equal({" |1|2", "Name||", "Nominal value|80.0|160.000", "Lower deviation|-0.1|-0.500", "Upper deviation|0.1|0.500"}, Lines(lTables(1)))
            Assert.Equal({10.0, 30.0, 25.0, 25.0, 25.0}, lTables(0).Columns.Cast(Of Column)().Select(Function(c) c.Width))
            ' In the transposed table the header column is centred and the two value columns are
            ' right-aligned.
            Assert.Equal({"kAlignTextCenter", "kAlignTextRight", "kAlignTextRight"}, lTables(1).Columns.Cast(Of Column)().Select(Function(c) c.ValueHorizontalJustification.ToString()))
            ' Both tables, plain and transposed, carry the title "Test plan" and sit at the
            ' clicked point.
            Assert.All(lTables, Sub(t) Assert.Equal("Test plan 30 20", t.Title & " " & t.Position.X & " " & t.Position.Y))
        Finally
            lDefinition.SwitchColumnsRows = False
            Finish()
        End Try
    End Sub

    ''' <summary>The column titles, then each row, cells joined by "|".</summary>
    Private Shared Function Lines(ByVal Table As CustomTable) As IEnumerable(Of String)
        ' Row cells are indexed from 1 to the column count.
        Return {String.Join("|", Table.Columns.Cast(Of Column)().Select(Function(c) c.Title))}.Concat(
            Table.Rows.Cast(Of Row)().Select(Function(r) String.Join("|", Enumerable.Range(1, Table.Columns.Count).Select(Function(i) r(i).Value))))
    End Function

End Class
