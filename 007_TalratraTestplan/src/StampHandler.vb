' Creates, places, renumbers and removes numbered stamp symbols on an Inventor drawing, each tied
' to a test step and to a drawing element (dimension, note, feature control frame row, table cell
' or other symbol) through attributes named NUMBER and TESTPLANTYPE. Three in-memory caches mirror
' the document: stamp definitions by name, placed stamps by number and testplan type, and numbered
' objects by number and type key. UpdateSketchedSymbolDefinitionCache, UpdateStampCache and
' UpdateObjectCache rebuild these caches from the drawing, and lookups such as GetDrawingElement
' read only the caches. The main InsertStamp overload chooses a number, creates the test step
' through ProjectHandler, shifts existing stamp numbers up, and hands off to InsertStamp(TestStep,
' DrawingElement), which gets a definition from CreateStamp and places the symbol. Most members
' work in the active testplan type of TestplanTypeHandler, and RefreshStamp switches that type to
' the stamp's own type.
Imports Inventor
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Project
Imports Talratra.Testplan.Common.TestStep
Imports Talratra.Testplan.Common.TestplanTypes

Public Class StampHandler

    Private mInventorApplication As Application
    ''' <summary>
    ''' Passed on to the edit dialog that InsertStamp opens when a number must be entered by hand.
    ''' </summary>
    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    Private mFilePropertyHandler As FilePropertyHandler
    ''' <summary>
    ''' One entry per placed stamp, matched by number and by testplan type reference (Is), not by
    ''' key. UpdateStampCache rebuilds it from the sheets, and InsertStamp, RefreshStamp and
    ''' UpdateStampNumber keep it current in between.
    ''' </summary>
    Private mStampCache As New List(Of StampInfo)
    ''' <summary>
    ''' Keyed by the full symbol name (stamp prefix plus angle). CreateStamp adds an entry only
    ''' after TryGetValue misses, and the rebuild guards with ContainsKey, so Add never meets a
    ''' duplicate key from these paths.
    ''' </summary>
    Private mStampDefinitionCache As New Dictionary(Of String, SketchedSymbolDefinition)
    ''' <summary>
    ''' Maps a (type key, number) pair to the Inventor object that carries that number. Both
    ''' AddObjectToCache overloads skip a pair that already exists, so each pair appears at most
    ''' once and the first object found for it wins.
    ''' </summary>
    Private mObjectCache2 As New List(Of InventorObjectInfo)
    ''' <summary>
    ''' True between StartStampProcess and EndStampProcess; while set, mCurrentStampProcessInfo
    ''' carries the number choices made for the first element of a multi-selection over to the
    ''' following elements.
    ''' </summary>
    Private IsStampProcessActive As Boolean = False
    Private mCurrentStampProcessInfo As StampProcessInfo
    Private mProjectHandler As ProjectHandler
    ''' <summary>
    ''' While True, UpdateStampCache leaves mStampCache as it is instead of rebuilding it.
    ''' </summary>
    Public Property RefreshRenumberActive As Boolean = False

    Public Sub New(
                  ByVal InventorApplication As Application,
                  ByVal FilePropertyHandler As FilePropertyHandler)
        mInventorApplication = InventorApplication
        mFilePropertyHandler = FilePropertyHandler
        ' Fetched by name from the shared settings handler and handed to frmEditTestStep in
        ' InsertStamp.
        mFormSettingsHandler = SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("FormSettingsHandler")
        mProjectHandler = New ProjectHandler(mInventorApplication)
    End Sub

    ''' <summary>
    ''' Returns the symbol definition for one stamp angle. A cached definition is reused as is,
    ''' redrawn in place when its stored STYLE hash no longer matches the current style, or a new
    ''' definition is created when none is cached. The STYLE attribute is written at the end so the
    ''' next call can compare against it.
    ''' </summary>
    Public Function CreateStamp(ByVal Angle As Integer) As SketchedSymbolDefinition

        Dim StartTime As Date = Now

        Dim DrawingDocument As DrawingDocument = mInventorApplication.ActiveDocument
        Dim StampLayer As Layer = GetLayer(DrawingDocument)
        Dim TypeHandler = TestplanTypeHandler.Instance()
        Dim TestplanType As TestplanTypes.TestplanType = TypeHandler.ActiveType()

        ' Without an arrow the angle changes nothing visible, so forcing 0 makes every stamp of
        ' this type share the single definition named with angle 0.
        If TestplanType.StampDefinition.CreateArrow = False Then
            Angle = 0
        End If

        ' The angle becomes part of the name, so with a prefix P an angle of 45 gives "P45"; each
        ' distinct angle has its own definition.
        Dim SymbolName As String = TypeHandler.StampNamePrefix & Angle

        Dim StampDefinition As SketchedSymbolDefinition = Nothing
        ' Only cached definitions are found here. A definition that already exists in the drawing
        ' but was never loaded by UpdateSketchedSymbolDefinitionCache is missed, and a new one
        ' under the same name is requested below.
        mStampDefinitionCache.TryGetValue(SymbolName, StampDefinition)

        Dim StyleHashDifference As Boolean
        If Not StampDefinition Is Nothing Then
            Dim StyleHash As String

            ' A definition without a STYLE attribute gets the empty hash, which is then compared
            ' like any other value.
            Dim StyleHashValue As Object = GetAttributeValueFromObject(StampDefinition, "TPAUTOMATION", "STYLE")
            If Not StyleHashValue Is Nothing Then
                StyleHash = CStr(StyleHashValue)
            Else
                StyleHash = ""
            End If

            ' The extended style hash is checked first, ignoring case. When it matches, the
            ' definition is current and is reused without any redrawing.
            StyleHashDifference = Not String.Equals(StyleHash, TypeHandler.StyleTracker.GetSymbolStyleHashExt, StringComparison.InvariantCultureIgnoreCase)
            If StyleHashDifference Then
                ' Fallback for a stored hash that is non-empty and lacks the "#COLOR#" marker: it
                ' is compared against the plain style hash, and the definition is redrawn only if
                ' that comparison also fails. An empty stored hash skips this fallback.
                If Not StyleHash = "" Then
                    If Not StyleHash.Contains("#COLOR#") Then
                        StyleHashDifference = Not String.Equals(StyleHash, TypeHandler.StyleTracker.GetSymbolStyleHash, StringComparison.InvariantCultureIgnoreCase)
                    End If
                End If
            End If

        End If

        ' StyleHashDifference can only be True when a cached definition was found. A False value
        ' here therefore means StampDefinition is Nothing, so a new definition is added; a True
        ' value means the existing one is redrawn.
        If StampDefinition Is Nothing Or StyleHashDifference = True Then
            If StyleHashDifference = False Then
                StampDefinition = DrawingDocument.SketchedSymbolDefinitions.Add(SymbolName)
            End If

            Dim StartCreateStamp As Date = Now

            Dim DrawingSketch As DrawingSketch
            ' Edit hands back the definition's sketch by reference. It must be closed by
            ' ExitEdit(True) further down, and DeferUpdates postpones recomputation while many
            ' entities are added.
            StampDefinition.Edit(DrawingSketch)
            DrawingSketch.DeferUpdates = True

            Dim oLines As SketchLines = DrawingSketch.SketchLines
            Dim oCircles As SketchCircles = DrawingSketch.SketchCircles
            Dim oArcs As SketchArcs = DrawingSketch.SketchArcs

            ' On a redraw, all circles, lines and arcs are removed and drawn again. The text box
            ' is kept and only restyled in the Else branch of the text section, so its prompt
            ' stays intact.
            If StyleHashDifference = True Then
                For Each c As SketchCircle In oCircles
                    c.Delete()
                Next

                For Each line As SketchLine In oLines
                    line.Delete()
                Next

                For Each arc As SketchArc In oArcs
                    arc.Delete()
                Next
            End If


            Dim TransientGeometry As TransientGeometry = mInventorApplication.TransientGeometry
            ' The stored alpha in the range 0 to 255 is turned into a fraction: an A of 255 gives
            ' 1, and an A of 128 gives about 0.502.
            Dim StampColor As Color = mInventorApplication.TransientObjects.CreateColor(TestplanType.StampDefinition.Color.R, TestplanType.StampDefinition.Color.G, TestplanType.StampDefinition.Color.B, CInt(TestplanType.StampDefinition.Color.A) / 255)

            Dim StampRadius As Double = TestplanType.StampDefinition.Radius
            Dim StampFontSize As Double = TestplanType.StampDefinition.FontSize

            'Kreis hinzufügen
            Dim circle As SketchCircle = oCircles.AddByCenterRadius(TransientGeometry.CreatePoint2d(0, 0), StampRadius)
            circle.OverrideColor = StampColor
            If Not StampLayer Is Nothing Then circle.Layer = StampLayer

            'Linien hinzufügen
            If TestplanType.StampDefinition.CreateArrow Then

                Dim items As ObjectCollection = mInventorApplication.TransientObjects.CreateObjectCollection()
                ' A and B lie on the circle at plus and minus 60 degrees (x = r/2, y = ±r·√3/2),
                ' and the tip C lies at (2r, 0). For r = 4 this gives A (2, 3.464), B (2, -3.464)
                ' and C (8, 0).
                Dim CoordA As Point2d = TransientGeometry.CreatePoint2d(StampRadius / 2, StampRadius / 2 * Math.Sqrt(3))
                Dim CoordB As Point2d = TransientGeometry.CreatePoint2d(StampRadius / 2, StampRadius / 2 * Math.Sqrt(3) * -1)
                Dim CoordC As Point2d = TransientGeometry.CreatePoint2d(StampRadius * 2, 0)

                Dim lineA As SketchLine = oLines.AddByTwoPoints(CoordA, CoordC)
                lineA.OverrideColor = StampColor
                If Not StampLayer Is Nothing Then lineA.Layer = StampLayer
                items.Add(lineA)

                Dim lineB As SketchLine = oLines.AddByTwoPoints(CoordB, CoordC)
                lineB.OverrideColor = StampColor
                If Not StampLayer Is Nothing Then lineB.Layer = StampLayer
                items.Add(lineB)

                ' With the counterclockwise flag set, the arc runs from B (-60°) to A (+60°)
                ' through (r, 0). It forms the rounded base of the arrow on the side facing the
                ' tip.
                Dim arc As SketchArc = oArcs.AddByCenterStartEndPoint(TransientGeometry.CreatePoint2d(0, 0), CoordB, CoordA, True)
                arc.OverrideColor = StampColor
                If Not StampLayer Is Nothing Then arc.Layer = StampLayer
                items.Add(arc)

                'Constraints zum Schliessen der Form hinzufügen
                Dim oGeomConstraints As GeometricConstraints = DrawingSketch.GeometricConstraints
                ' These constraints tie the tip to lineB and both line starts to the arc, so the
                ' arrow outline stays closed if the sketch is solved again.
                oGeomConstraints.AddCoincident(lineA.EndSketchPoint, lineB)
                oGeomConstraints.AddCoincident(lineA.StartSketchPoint, arc)
                oGeomConstraints.AddCoincident(lineB.StartSketchPoint, arc)

                ' Collects the fill hatch lines so that they can be deleted as a group after the
                ' arrow has been rotated.
                Dim tempLines As New ArrayList

                'Pfeil füllen
                If TestplanType.StampDefinition.FillArrow Then

                    ' Vertical hatch lines are stepped leftwards from the tip by LineDistance
                    ' until x drops below A.X. For r = 4 and a distance of 1, lines are drawn at x
                    ' = 7, 6, 5, 4, 3 and 2, and x = 1 ends the loop.
                    Dim lineDist As Double = TestplanType.StampDefinition.LineDistance
                    Dim startLine As Double = CoordC.X
                    Dim counter As Integer = 1

                    Do
                        startLine -= lineDist
                        ' Half-height at step n is n·d times the edge slope (A.Y − C.Y)/(C.X −
                        ' A.X), which is 1/√3 ≈ 0.577. With r = 4 and d = 1, step 6 at x = 2 gives
                        ' 3.464, which equals A.Y, so the last line reaches the arrow corners.
                        Dim yAtStartLine As Double = counter * lineDist *
                                                     ((CoordA.Y - CoordC.Y) /
                                                            (CoordC.X - CoordA.X))

                        If startLine < CoordA.X Then
                            Exit Do
                        End If

                        Dim tempP1 As Point2d = TransientGeometry.CreatePoint2d(startLine, -yAtStartLine)
                        Dim tempP2 As Point2d = TransientGeometry.CreatePoint2d(startLine, yAtStartLine)
                        Dim tempLine As SketchLine = oLines.AddByTwoPoints(tempP1, tempP2)

                        'Prüfen, ob Linie den Pfeil an mehreren Stellen schneidet
                        Dim intersectedLines As ObjectsEnumerator = tempLine.Geometry.IntersectWithCurve(arc.Geometry, Nothing)

                        ' With two or more intersections, the full line is replaced by shorter
                        ' lines that each run from an intersection point to one end of the hatch.
                        ' The second point found is paired with the lower end and every other
                        ' point with the upper end. A line with fewer than two intersections is
                        ' kept whole.
                        If Not intersectedLines Is Nothing AndAlso intersectedLines.Count > 1 Then
                            'tempLine löschen
                            tempLine.Delete()

                            'Für jeden Schnittpunkt neue Linie anlegen
                            Dim sCount As Integer = 0
                            For Each sPoint As Point2d In intersectedLines
                                If sCount = 1 Then
                                    tempLine = oLines.AddByTwoPoints(tempP1, sPoint)
                                Else
                                    tempLine = oLines.AddByTwoPoints(sPoint, tempP2)
                                End If
                                tempLines.Add(tempLine)
                                items.Add(tempLine)
                                tempLine.OverrideColor = StampColor
                                If Not StampLayer Is Nothing Then tempLine.Layer = StampLayer
                                sCount += 1
                            Next

                        Else
                            tempLines.Add(tempLine)
                            items.Add(tempLine)
                            tempLine.OverrideColor = StampColor
                            If Not StampLayer Is Nothing Then tempLine.Layer = StampLayer
                        End If

                        counter += 1
                    Loop

                End If

                ' RotateSketchObjects is called with copying on, so the rotated copies remain and
                ' the unrotated hatch lines, both edges and the arc are deleted afterwards. At
                ' angle 0 the originals stay, pointing along +X.
                If Angle > 0 Then
                    DrawingSketch.RotateSketchObjects(items, TransientGeometry.CreatePoint2d(0, 0), ConvertDegToRad(Angle), True, False)

                    For Each line As SketchLine In tempLines
                        line.Delete()
                    Next

                    lineA.Delete()
                    lineB.Delete()
                    arc.Delete()
                End If

            End If

            ' A prompted text box is created for a new definition, or for a redrawn one that has
            ' no text box. The prompt is what lets each placed stamp show its own number, filled
            ' through the Selections array at insertion and through SetPromptResultText on
            ' renumbering.
            If StyleHashDifference = False OrElse DrawingSketch.TextBoxes.Count = 0 Then

                Dim formattedText As String
                formattedText = "<Prompt>Enter text 1</Prompt>"

                ' Create the text box.
                Dim oTextBox = DrawingSketch.TextBoxes.AddFitted(TransientGeometry.CreatePoint2d(0, 0), formattedText)
                If Not StampLayer Is Nothing Then oTextBox.Layer = StampLayer

                ' The font size is set on a shared named style rather than on the box alone, so
                ' every text that uses this style takes the new size.
                Dim textstyle As TextStyle = GetTextStyle(DrawingDocument, oTextBox)
                textstyle.FontSize = StampFontSize
                oTextBox.Style = textstyle

                oTextBox.VerticalJustification = VerticalTextAlignmentEnum.kAlignTextUpper
                oTextBox.HorizontalJustification = HorizontalTextAlignmentEnum.kAlignTextLeft
                oTextBox.Color = StampColor
            Else
                ' The first text box is the one created with the prompt. The TextBoxes collection
                ' is 1-based.
                Dim oTextbox As TextBox = DrawingSketch.TextBoxes.Item(1)
                oTextbox.Layer = StampLayer

                Dim textstyle As TextStyle = GetTextStyle(DrawingDocument, oTextbox)
                textstyle.FontSize = StampFontSize
                oTextbox.Style = textstyle

                oTextbox.VerticalJustification = VerticalTextAlignmentEnum.kAlignTextUpper
                oTextbox.HorizontalJustification = HorizontalTextAlignmentEnum.kAlignTextLeft
                oTextbox.Color = StampColor
            End If

            ' The insertion point places the symbol by the circle centre, and the connection point
            ' is where a leader attaches.
            circle.CenterSketchPoint.ConnectionPoint = True
            circle.CenterSketchPoint.InsertionPoint = True

            Dim EndCreateStamp As Date = Now

            DrawingSketch.DeferUpdates = False
            ' ExitEdit(True) commits the sketch changes made since Edit was called.
            StampDefinition.ExitEdit(True)

            ' Only a definition that was just created is moved into the browser folder and cached.
            ' A redrawn definition is already in both.
            If StyleHashDifference = False Then
                AddObjectToFolder(StampDefinition, DrawingDocument)
                mStampDefinitionCache.Add(SymbolName, StampDefinition)
            End If


        End If

        If Not StampDefinition Is Nothing Then
            ' The current extended hash is written on every call, including for reused
            ' definitions, so the next comparison treats this definition as up to date.
            AttributeHelper.SetStringValue("STYLE", TypeHandler.StyleTracker.GetSymbolStyleHashExt, StampDefinition)
        End If

        Return StampDefinition

    End Function

    ''' <summary>
    ''' The style name is "TALRATRA.TESTPLAN", plus "." and the type key when the key is not empty.
    ''' If no style by that name exists, Item throws, and the text box's current style is copied
    ''' under that name.
    ''' </summary>
    Private Function GetTextStyle(DrawingDocument As DrawingDocument, TextBox As TextBox) As TextStyle

        Dim TextStyleName = "TALRATRA.TESTPLAN"
        If TestplanTypeHandler.Instance.ActiveType.Key <> "" Then
            TextStyleName &= "." & TestplanTypeHandler.Instance.ActiveType.Key
        End If
        Dim textstyle As TextStyle
        Try
            textstyle = DrawingDocument.StylesManager.TextStyles.Item(TextStyleName)
        Catch ex As Exception

        End Try

        If textstyle Is Nothing Then
            textstyle = TextBox.Style.Copy(TextStyleName)
        End If

        Return textstyle

    End Function

    ''' <summary>
    ''' Places one stamp symbol for a test step. The position comes from the stored StampPosition or
    ''' from the element's leader point, and the angle from the stored StampAngle or from the
    ''' direction towards the element. The symbol is then tagged with attributes and recorded in
    ''' both caches, and the number is written onto the element.
    ''' </summary>
    Public Sub InsertStamp(
                          ByVal currentTestStep As TestStepBase,
                          ByVal drawingElement As DrawingElement)
        Dim TestplanType As TestplanTypes.TestplanType = TestplanTypes.TestplanTypeHandler.Instance.ActiveType
        Dim DrawingDocument As DrawingDocument
        DrawingDocument = mInventorApplication.ActiveDocument
        Dim TransientGeometry As TransientGeometry = mInventorApplication.TransientGeometry

        Dim sheet As Sheet = DrawingDocument.ActiveSheet

        'Draw Points for Symbols
        Dim Selections(0) As String
        Selections(0) = currentTestStep.Number

        Dim ObjCol As ObjectCollection
        ObjCol = mInventorApplication.TransientObjects.CreateObjectCollection

        'Create Stamp Position Point
        Dim SymbolPos As Point2d
        ' A stored position of exactly (0, 0) counts as unset, so the leader point is used and
        ' written back to the step for later calls.
        If currentTestStep.StampPosition.X <> 0 OrElse
        currentTestStep.StampPosition.Y <> 0 Then
            'The Stamp Item for the current TestStep is already defined
            SymbolPos = currentTestStep.StampPosition.ToPoint2D()
        Else
            'There is no stamp definition. The default location is the leader point
            SymbolPos = TransientGeometry.CreatePoint2d(drawingElement.LeaderPoint.X, drawingElement.LeaderPoint.Y)
            currentTestStep.StampPosition = drawingElement.LeaderPoint.ToPointD
        End If

        ' The first point is the symbol end of the leader. When the element has an Inventor
        ' object, a geometry intent on it at the element position is added as the second point,
        ' and RefreshStamp later reads these as leader nodes 1 and 2.
        ObjCol.Add(SymbolPos)

        'Create Pointer Representing the DrawingDimension
        Dim DimPos As Point2d = TransientGeometry.CreatePoint2d(drawingElement.Position.X, drawingElement.Position.Y)
        Dim GeoIntent As GeometryIntent
        If Not drawingElement.InventorObject Is Nothing Then
            GeoIntent = sheet.CreateGeometryIntent(drawingElement.InventorObject, DimPos)
            ObjCol.Add(GeoIntent)
        End If

        'Calculate Stamp Angle
        Dim StampAngle As Integer
        ' A stored angle of -1 means the angle is computed from the stamp towards the element; any
        ' other stored value, such as one set by RefreshStamp, is used unchanged.
        If currentTestStep.StampAngle = -1 Then
            StampAngle = CalculateStampAngle(SymbolPos, DimPos)
        Else
            StampAngle = currentTestStep.StampAngle
        End If

        Dim Symdef As SketchedSymbolDefinition = CreateStamp(StampAngle)

        Dim symbol As SketchedSymbol

        Try
            ' The leader is created but hidden, so the stamp keeps a link to the element that
            ' RefreshStamp can read. If AddWithLeader throws, a plain symbol without a leader is
            ' placed at the same position, and RefreshStamp handles that case separately.
            symbol = sheet.SketchedSymbols.AddWithLeader(Symdef, ObjCol, 0, 1, Selections, True, True)
            symbol.LeaderVisible = False
            symbol.Position = SymbolPos
        Catch ex As Exception
            symbol = sheet.SketchedSymbols.Add(Symdef, SymbolPos, 0, 1, Selections)
        End Try

        Dim layer As Layer = GetLayer(DrawingDocument)
        If Not layer Is Nothing Then symbol.Layer = layer

        AddObjectToFolder(symbol, DrawingDocument)
        symbol.Static = True

        'Add StampSymbol to Cache
        Dim StampInfoFromCache As StampInfo = mStampCache.Where(Function(s) s.Number = currentTestStep.Number AndAlso s.TestplanType Is TestplanType).FirstOrDefault
        If Not StampInfoFromCache Is Nothing Then
            StampInfoFromCache.Symbol = symbol
        Else
            mStampCache.Add(New StampInfo(currentTestStep.Number, symbol, TestplanType))
        End If

        ' These attributes are what UpdateStampCache, GetStamp, RefreshStamp and
        ' SketchedSymbolDeleted read back to identify the stamp.
        Dim attSet As AttributeSet = symbol.AttributeSets.Add("TPAUTOMATION", False)
        attSet.Add("NUMBER", ValueTypeEnum.kIntegerType, currentTestStep.Number)
        attSet.Add("TESTPLANTYPE", ValueTypeEnum.kStringType, TestplanType.Key)

        drawingElement.SetNumber(currentTestStep.Number, TestplanType.Key)

        ' No entry is added when the element has no Inventor object or when the (type key, number)
        ' pair is already cached.
        AddObjectToCache(drawingElement.InventorObject, currentTestStep.Number, TestplanType)

        If drawingElement.InventorObject Is Nothing Then

            DrawingDocument.SelectSet.Clear()
            DrawingDocument.SelectSet.Select(symbol)
        End If

    End Sub

    ''' <summary>
    ''' Makes room for NewNumber in the active type. If a stamp already holds it, that stamp and the
    ''' unbroken run of numbers above it move up by one. With stamps 3, 4, 5 and 7 and a new number
    ''' 3, they become 4, 5, 6 and 7.
    ''' </summary>
    Public Sub IncremetStampNumbers(
                                   ByVal NewNumber As Integer)
        Dim TestplanType As TestplanTypes.TestplanType = TestplanTypes.TestplanTypeHandler.Instance.ActiveType

        Dim StampInfoFromCache As StampInfo = mStampCache.Where(Function(s) s.Number = NewNumber And s.TestplanType Is TestplanType).FirstOrDefault
        If Not StampInfoFromCache Is Nothing Then


            Dim StampList = mStampCache.Where(Function(s) s.TestplanType Is TestplanType And s.Number >= NewNumber).OrderBy(Function(s) s.Number).ToList
            IncremetStampNumbers(NewNumber, StampList)

        End If

    End Sub

    ''' <summary>
    ''' For a test step moved from OldNumber down to NewNumber, only stamps in the range [NewNumber,
    ''' OldNumber) are shifted, since the old number becomes free. Moving 9 to 4 considers stamps 4
    ''' to 8. A move upwards considers every stamp at or above NewNumber.
    ''' </summary>
    Public Sub IncremetStampNumbers(
                               ByVal NewNumber As Integer,
                               ByVal OldNumber As Integer)

        Dim TestplanType As TestplanTypes.TestplanType = TestplanTypes.TestplanTypeHandler.Instance.ActiveType

        Dim StampInfoFromCache As StampInfo = mStampCache.Where(Function(s) s.Number = NewNumber And s.TestplanType Is TestplanType).FirstOrDefault
        If Not StampInfoFromCache Is Nothing Then

            Dim StampList As List(Of StampInfo)
            If OldNumber > NewNumber Then
                StampList = mStampCache.Where(Function(s) s.TestplanType Is TestplanType And s.Number >= NewNumber And s.Number < OldNumber).OrderBy(Function(s) s.Number).ToList
            Else
                StampList = mStampCache.Where(Function(s) s.TestplanType Is TestplanType And s.Number >= NewNumber).OrderBy(Function(s) s.Number).ToList
            End If
            IncremetStampNumbers(NewNumber, StampList)

        End If

    End Sub

    ''' <summary>
    ''' Expects StampList sorted ascending. It takes stamps while their numbers run on without a gap
    ''' from NewNumber and stops at the first gap.
    ''' </summary>
    Private Sub IncremetStampNumbers(
                               ByVal NewNumber As Integer,
                               ByVal StampList As List(Of StampInfo))

        Dim TestplanType As TestplanTypes.TestplanType = TestplanTypes.TestplanTypeHandler.Instance.ActiveType

        Dim IncreasingList As New List(Of StampInfo)
        Dim TmpNewNumber As Integer = NewNumber

        For Each stamp In StampList
            If stamp.Number <> TmpNewNumber Then
                Exit For
            Else
                ' Inserting at the front reverses the run, so the highest number is renumbered
                ' first. Each target number is then free in the object cache when AddObjectToCache
                ' runs, because that method skips pairs it already holds.
                IncreasingList.Insert(0, stamp)
                TmpNewNumber += 1
            End If
        Next

        For Each stamp In IncreasingList
            UpdateStampNumber(stamp, stamp.Number + 1)
        Next
    End Sub

    ''' <summary>
    ''' Looks up the stamp by the active type and OldNumber, then renumbers it.
    ''' </summary>
    Public Sub UpdateStampNumber(
                                ByVal OldNumber As Integer,
                                ByVal NewNumber As Integer)
        Dim TestplanType As TestplanTypes.TestplanType = TestplanTypes.TestplanTypeHandler.Instance.ActiveType

        Dim StampInfoFromCache As StampInfo = mStampCache.FirstOrDefault(Function(s) s.TestplanType Is TestplanType And s.Number = OldNumber)

        UpdateStampNumber(StampInfoFromCache, NewNumber)

    End Sub

    ''' <summary>
    ''' Renumbers one placed stamp by updating its NUMBER attribute, its displayed prompt text, the
    ''' element's number for the active type and the object cache entry. StampInfo.Number changes
    ''' last because GetDrawingElement and RemoveObjectFromCache both need the old number.
    ''' </summary>
    Public Sub UpdateStampNumber(
                                 ByVal StampInfo As StampInfo,
                                 ByVal NewNumber As Integer)

        Dim TestplanType As TestplanTypes.TestplanType = TestplanTypes.TestplanTypeHandler.Instance.ActiveType

        AttributeHelper.SetIntValue("NUMBER", NewNumber, StampInfo.Symbol)
        StampInfo.Symbol.SetPromptResultText(StampInfo.Symbol.Definition.Sketch.TextBoxes.Item(1), NewNumber)

        Dim DrawingElement As DrawingElement = GetDrawingElement(StampInfo.Number, TestplanType.Key)
        If Not DrawingElement Is Nothing Then
            DrawingElement.SetNumber(NewNumber, TestplanType.Key)
            RemoveObjectFromCache(StampInfo.Number, TestplanType.Key)
            AddObjectToCache(DrawingElement.InventorObject, NewNumber, TestplanType)
        End If

        StampInfo.Number = NewNumber

    End Sub

    ''' <summary>
    ''' A layer name of "NO" in any case means the stamp gets no layer. A missing layer also yields
    ''' Nothing, because the lookup exception is swallowed, so callers must handle a Nothing result.
    ''' </summary>
    Public Function GetLayer(ByVal DrawingDocument As DrawingDocument) As Layer
        Dim TestplanType As TestplanTypes.TestplanType = TestplanTypes.TestplanTypeHandler.Instance.ActiveType

        Dim layer As Layer
        If TestplanType.Layer.ToUpperInvariant <> "NO" Then
            Try
                layer = DrawingDocument.StylesManager.Layers(TestplanType.Layer)
            Catch ex As Exception

            End Try
        End If

        Return layer
    End Function

    ''' <summary>
    ''' Moves the object's browser node into a folder named FOLDERNAME. It looks for that folder
    ''' among the folders of the node's parent and creates one on the active pane if none is found.
    ''' Any failure is shown in a message box and not passed on, so the caller carries on.
    ''' </summary>
    Private Sub AddObjectToFolder(
                                 ByVal InventorObject As Object,
                                 ByVal Document As DrawingDocument)
        Try
            'Legt den "Prüfmaßliste"-Ordner in der Inventor-Objektliste links an, wenn er nicht existiert und fügt das Objekt in diesen hinzu
            Dim oPane As BrowserPane
            oPane = Document.BrowserPanes.ActivePane

            Dim oSymbolNode As BrowserNode
            oSymbolNode = oPane.GetBrowserNodeFromObject(InventorObject)

            'Get and set parent node pointer for fcf for later use
            Dim oParentNode As BrowserNode
            oParentNode = oSymbolNode.Parent

            Dim ColComponents As ObjectCollection
            ColComponents = mInventorApplication.TransientObjects.CreateObjectCollection
            Call ColComponents.Add(oSymbolNode)

            'check for existing folder
            Dim oFolder As BrowserFolder
            Try
                oFolder = oParentNode.BrowserFolders.Item(FOLDERNAME)
            Catch ex As Exception

            End Try

            If oFolder Is Nothing Then
                oFolder = oPane.AddBrowserFolder(FOLDERNAME, ColComponents)
            Else
                oFolder.Add(oSymbolNode)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Opens a multi-element session with fresh choices. EndStampProcess must follow, because until
    ''' then InsertStamp keeps reusing the stored number and insert choices.
    ''' </summary>
    Public Sub StartStampProcess()
        IsStampProcessActive = True
        mCurrentStampProcessInfo = New StampProcessInfo
    End Sub

    Public Sub EndStampProcess()
        IsStampProcessActive = False
        mCurrentStampProcessInfo = Nothing
    End Sub

    ''' <summary>
    ''' Uses an empty dimension name and the Undefined test step type.
    ''' </summary>
    Public Sub InsertStamp(
                          ByVal DrawingElement As DrawingElement,
                          ByVal AutoNumbering As Boolean)
        InsertStamp(DrawingElement, AutoNumbering, EnumTestStepType.Undefined)
    End Sub
    Public Sub InsertStamp(
                          ByVal DrawingElement As DrawingElement,
                          ByVal AutoNumbering As Boolean,
                          ByVal TestStepType As EnumTestStepType)
        InsertStamp(DrawingElement, AutoNumbering, "", TestStepType)
    End Sub
    ''' <summary>
    ''' Main insertion entry. Nothing happens if a cached stamp already has the element's number for
    ''' the active type. Otherwise the number comes from automatic numbering, from the running stamp
    ''' session once its first dialog is done, or from the edit dialog.
    ''' </summary>
    Public Sub InsertStamp(
                          ByVal DrawingElement As DrawingElement,
                          ByVal AutoNumbering As Boolean,
                          ByVal DimensionName As String,
                          ByVal TestStepType As EnumTestStepType)

        Dim InsertStampOk As Boolean = True
        Dim NewNumber As Integer
        Dim TestStep As TestStepBase

        Dim Project As Common.Project.Project = mProjectHandler.GetProject

        'If Stamps are changed. For example updating stamp numbers because
        'a TestStep number is changed from 3 to 9 all stamps with numbers
        'from 4 to 9 are incremented by one. These stamps are removed from
        'the cache and the spatial object (DrawingDimension) are removed from
        'from the CacheInfo. Afterwards the new stamp is added which have the
        'same number of the updated stamps and the spatial object is reconnected
        'to the cache info.

        'For the stamps which are inserted by creating a new testlevel and testprotocol
        'this situation is already checked. (InsertStamp is only called again, if the
        'stamp is not in the cache)
        If DrawingElement.GetNumber(TestplanTypeHandler.Instance.ActiveType.Key) <> -1 Then
            InsertStampOk = mStampCache.LongCount(Function(s) s.Number = DrawingElement.GetNumber(TestplanTypeHandler.Instance.ActiveType.Key) AndAlso s.TestplanType Is TestplanTypeHandler.Instance.ActiveType) = 0
        End If

        If InsertStampOk Then
            If AutoNumbering Then
                'InsertStamp is called from menu in mainform
                'Automatic numbering. Testlevel and testprotocol are checked.
                'Initialisation of dialog data

                'Refresh Cache in project
                NewNumber = Project.GetNextTestStepNumber(PageHelper.GetPageNextNumber(mInventorApplication))
                TestStep = mProjectHandler.CreateTestStep(DrawingElement, NewNumber, 1, DrawingElement.InitalAngle, Nothing, DimensionName, PageHelper.GetTestStepPage(mInventorApplication), TestStepType)

                ' When AddTestStep returns True, stamps already holding the new number, and the
                ' consecutive ones above it, are shifted up first so that the new stamp gets a
                ' free number.
                If mProjectHandler.AddTestStep(TestStep) Then
                    IncremetStampNumbers(TestStep.Number)
                End If

                InsertStamp(TestStep, DrawingElement)
            Else
                ' Later elements of a session reuse the first dialog's choices. In insert mode the
                ' number is LastNumber + 1, and occupied numbers are resolved by shifting.
                ' Otherwise occupied numbers are skipped: with LastNumber 5 and stamps 6 and 7,
                ' the result is 8.
                If IsStampProcessActive AndAlso mCurrentStampProcessInfo.ShowNumberDialog = False Then

                    NewNumber = mCurrentStampProcessInfo.LastNumber
                    If mCurrentStampProcessInfo.Insert = True Then
                        NewNumber += 1
                    Else
                        Do
                            NewNumber += 1
                            ' When an occupied number is hit and the question is still enabled, a
                            ' Yes switches the session to insert mode and keeps that number. A No
                            ' stops further questions and skipping continues.
                            If mCurrentStampProcessInfo.ShowInsertDialog AndAlso Not IsValidNumber(NewNumber) Then
                                If Windows.Forms.MessageBox.Show(My.Resources.Msg_InsertNumber, My.Resources.Msg_TitleQuestion, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    mCurrentStampProcessInfo.Insert = True
                                    Exit Do
                                Else
                                    mCurrentStampProcessInfo.ShowInsertDialog = False
                                End If
                            End If
                        Loop While Not IsValidNumber(NewNumber)

                        mCurrentStampProcessInfo.LastNumber = NewNumber

                    End If

                    TestStep = mProjectHandler.CreateTestStep(DrawingElement, NewNumber, mCurrentStampProcessInfo.MultiValue, DrawingElement.InitalAngle, Nothing, DimensionName, PageHelper.GetTestStepPage(mInventorApplication), TestStepType)

                    If mProjectHandler.AddTestStep(TestStep) Then
                        IncremetStampNumbers(TestStep.Number)
                    End If

                    InsertStamp(TestStep, DrawingElement)
                Else
                    ' Proposes the next free number in the edit dialog. Confirming adds the step,
                    ' shifts the others and places the stamp. Cancelling inside a session throws
                    ' CancelProcessException, which ends the remaining elements; cancelling
                    ' outside a session does nothing.
                    Dim NameFromDrawingElement As String
                    NameFromDrawingElement = DimensionName
                    Dim DrawingDimension = DrawingElement.InventorObject

                    'Refresh Cache in project
                    NewNumber = Project.GetNextTestStepNumber(PageHelper.GetPageNextNumber(mInventorApplication))
                    TestStep = mProjectHandler.CreateTestStep(DrawingElement, NewNumber, 1, DrawingElement.InitalAngle, Nothing, NameFromDrawingElement, PageHelper.GetTestStepPage(mInventorApplication), TestStepType)

                    Dim es As New EditTestStepSettings
                    es.ShowRefreshButton = True
                    es.DisplayAutoNumberMessage = IsStampProcessActive
                    es.DisplayInsertMessage = True
                    es.MultiSelectAutoNumberActive = SettingsHandler.GetHandler().MultiSelectAutonumber
                    Dim Form As New frmEditTestStep(es, mFormSettingsHandler)
                    Form.DisplayData(TestStep, TestStep, True, Project)
                    If Form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        If mProjectHandler.AddTestStep(TestStep) Then
                            IncremetStampNumbers(TestStep.Number)
                        End If

                        InsertStamp(TestStep, DrawingElement)
                        SettingsHandler.GetHandler().MultiSelectAutonumber = Form.MultiSelectAutoNumber

                        If IsStampProcessActive Then
                            ' If the user turned on auto-numbering for multi-selection, later
                            ' elements of this session skip the dialog and continue from this
                            ' number, multi value and insert choice.
                            mCurrentStampProcessInfo.ShowNumberDialog = Not SettingsHandler.GetHandler().MultiSelectAutonumber
                            mCurrentStampProcessInfo.LastNumber = TestStep.Number
                            mCurrentStampProcessInfo.MultiValue = TestStep.MultiValue
                            mCurrentStampProcessInfo.Insert = Form.Inserted
                            mCurrentStampProcessInfo.ShowInsertDialog = Not Form.Inserted
                        End If
                    ElseIf IsStampProcessActive Then
                        Throw New CancelProcessException
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the stamp cache from every stamp symbol on every sheet. It also rewrites the
    ''' MAXNUMBER attribute per testplan type, either per sheet or once for the document depending
    ''' on SymbolsForActiveSheetOnly. Overwrite is used, so a maximum can drop when stamps have been
    ''' removed.
    ''' </summary>
    Public Sub UpdateStampCache()


        If Not RefreshRenumberActive Then

            mStampCache = New List(Of StampInfo)

            Dim Document As DrawingDocument
            Document = mInventorApplication.ActiveDocument

            Dim SheetList As List(Of Inventor.Sheet) = SheetHandler.GetSheetList(Document)
            Dim SketchedSymbol As SketchedSymbol = Nothing

            Dim NumberOfStamps As Integer = 0

            Dim TestplanType As TestplanType
            Dim MaxNumbers As New List(Of ObjectNumberInfo)

            'Testplantype Nothing covers the case that the active sheet belongs to a different testplan type.
            For Each sheet As Sheet In SheetList

                ' In per-sheet mode, the collected maxima start over for each sheet, so each sheet
                ' gets only its own highest numbers.
                If SettingsHandler.GetHandler.SymbolsForActiveSheetOnly Then
                    MaxNumbers = New List(Of ObjectNumberInfo)
                End If

                Dim SketchedSymbols As SketchedSymbols = sheet.SketchedSymbols

                For Each SketchedSymbol In SketchedSymbols
                    If SketchedSymbol.Name.StartsWith("VDA_Stamp_") Then
                        Dim StampNumber As Integer
                        Dim testplanTypeString As String
                        StampNumber = AttributeHelper.GetIntValue("NUMBER", SketchedSymbol)
                        testplanTypeString = AttributeHelper.GetStringValue("TESTPLANTYPE", SketchedSymbol)

                        ' A stamp whose TESTPLANTYPE key matches no known type is left out of the
                        ' cache and out of the maxima.
                        TestplanType = TestplanTypeHandler.Instance.GetTypeByKey(testplanTypeString)

                        If Not TestplanType Is Nothing Then
                            mStampCache.Add(New StampInfo(StampNumber, SketchedSymbol, TestplanType))
                            NumberOfStamps += 1

                            Dim oinfo As ObjectNumberInfo = MaxNumbers.Where(Function(n) n.TypeKey = TestplanType.Key).FirstOrDefault
                            If oinfo Is Nothing Then
                                oinfo = New ObjectNumberInfo(TestplanType.Key, StampNumber)
                                MaxNumbers.Add(oinfo)
                            Else
                                ' Keeps the highest number per type key, so stamps numbered 3, 9
                                ' and 5 of one type give 9.
                                oinfo.Number = Math.Max(oinfo.Number, StampNumber)
                            End If

                        End If


                    End If
                Next

                If SettingsHandler.GetHandler.SymbolsForActiveSheetOnly Then

                    ' A sheet with no typed stamps at all has a non-empty MAXNUMBER reset to
                    ' empty. When other types are present, entries for types missing on the sheet
                    ' are not touched by the loop below.
                    If MaxNumbers.Count = 0 AndAlso AttributeHelper.Exists("MAXNUMBER", sheet) AndAlso
                        AttributeHelper.GetStringValue("MAXNUMBER", sheet) <> "" Then
                        AttributeHelper.SetStringValue("MAXNUMBER", "", sheet)
                    End If

                    For Each oinfo In MaxNumbers
                        ' The sheet is passed explicitly so that the value goes to the sheet being
                        ' scanned rather than to the active sheet.
                        SetMaxNumber(oinfo.Number, oinfo.TypeKey, True, sheet)
                    Next

                End If

            Next

            If SettingsHandler.GetHandler.SymbolsForActiveSheetOnly = False Then

                If MaxNumbers.Count = 0 AndAlso AttributeHelper.Exists("MAXNUMBER", Document) AndAlso
                        AttributeHelper.GetStringValue("MAXNUMBER", Document) <> "" Then
                    AttributeHelper.SetStringValue("MAXNUMBER", "", Document)
                End If

                For Each oinfo In MaxNumbers
                    SetMaxNumber(oinfo.Number, oinfo.TypeKey, True)
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' A FreeAngle of -1 means no free angle is requested.
    ''' </summary>
    Public Sub RefreshStamp(
                           ByVal Stamp As SketchedSymbol,
                           ByVal Number As Integer,
                           ByVal UpdateTestStepData As Boolean)
        RefreshStamp(Stamp, Number, -1, UpdateTestStepData)

    End Sub

    ''' <summary>
    ''' Brings one placed stamp back in line with its test step and the geometry. If the target
    ''' angle differs enough from the angle in the stamp's name, the stamp is deleted and inserted
    ''' again. Otherwise it is renumbered in place, or only its definition and layer are refreshed.
    ''' </summary>
    Public Sub RefreshStamp(
                            ByVal Stamp As SketchedSymbol,
                            ByVal Number As Integer,
                            ByVal FreeAngle As Integer,
                            ByVal UpdateTestStepData As Boolean)

        Dim LineP1 As Point2d
        Dim LineP2 As Point2d
        Dim NewStampAngle As Integer
        Dim StampAngleName As String
        Dim DrawingElement As DrawingElement
        Dim TestPlanType As TestplanType

        Dim StampMoved As Boolean
        Dim AngleDiff As Integer

        'Refresh Stamps
        Dim DrawingDocument As DrawingDocument
        DrawingDocument = mInventorApplication.ActiveDocument

        Dim TypeHandler = TestplanTypeHandler.Instance
        Dim StampTestPlanType As String
        StampTestPlanType = AttributeHelper.GetStringValue("TESTPLANTYPE", Stamp)
        TestPlanType = TypeHandler.GetTypeByKey(StampTestPlanType)
        ' The active type is switched to the stamp's own type and is not restored afterwards.
        ' CreateStamp, GetLayer and InsertStamp called below rely on this.
        TypeHandler.ActiveType = TestPlanType

        ' Removing the prefix, ignoring case, leaves the angle digits of the name, for example
        ' "45". The CInt calls below depend on that remainder being numeric.
        StampAngleName = Stamp.Name.ToUpper.Replace(TypeHandler.StampNamePrefix.ToUpper, "")

        ' A stamp without a NUMBER attribute gets a CurrentNumber of 0.
        Dim StampNumberValue As Object = GetAttributeValueFromObject(Stamp, "TPAUTOMATION", "NUMBER")
        Dim CurrentNumber As Integer
        If Not StampNumberValue Is Nothing Then
            CurrentNumber = CInt(StampNumberValue)
        End If

        Dim Project As Common.Project.Project = mProjectHandler.GetProject

        Dim currentPage As Integer = PageHelper.GetActivePage(mInventorApplication)
        Dim currentTestStep As TestStepBase
        ' With an active page, the step is matched on page as well, because the same number can
        ' occur on different pages.
        If currentPage = -1 Then
            'No active page
            currentTestStep = Project.TestSteps.Where(Function(t) t.Number = CurrentNumber).FirstOrDefault
        Else
            'Check the page if there are two TestSteps with the same number
            currentTestStep = Project.TestSteps.Where(Function(t) t.Number = CurrentNumber AndAlso t.Page = currentPage).FirstOrDefault
        End If

        Dim StampPos As Point2d
        Dim RefreshedTestStep As TestStepBase
        ' Rebuilds the step from the stamp's current position and its element while keeping the
        ' number, multi value, angle, name, page and type, then saves it.
        If UpdateTestStepData Then
            'Refresh TestStep Position
            StampPos = Stamp.Position
            RefreshedTestStep = mProjectHandler.CreateTestStep(GetDrawingElement(CurrentNumber, TestPlanType.Key), currentTestStep.Number, currentTestStep.MultiValue, currentTestStep.StampAngle, StampPos, currentTestStep.Name, currentTestStep.Page, currentTestStep.TestStepType)
            currentTestStep.Update(RefreshedTestStep)
            mProjectHandler.SaveTestStep(currentTestStep, Project)
        End If

        'check Stamp- and if it exists dimension-Position for change of stamp angle 
        If Stamp.Leader.AllNodes Is Nothing Then

            'Stamp without leader
            DrawingElement = GetDrawingElement(CurrentNumber, TestPlanType.Key)
            If DrawingElement Is Nothing Then
                DrawingElement = New DrawingElement()

                ' A free stamp keeps its named angle unless a FreeAngle is given and the step does
                ' not overwrite the angle. Any change sets AngleDiff to 5 so that it passes the
                ' threshold below.
                If FreeAngle = -1 Or currentTestStep.OverwriteStampAngle Then
                    NewStampAngle = CInt(StampAngleName)
                Else
                    NewStampAngle = FreeAngle
                    AngleDiff = Math.Max(NewStampAngle, CInt(StampAngleName)) - Math.Min(NewStampAngle, CInt(StampAngleName))

                    If AngleDiff > 0 Then
                        AngleDiff = 5
                    End If
                End If

                StampMoved = True
            Else

                LineP1 = Stamp.Position
                LineP2 = mInventorApplication.TransientGeometry.CreatePoint2d(DrawingElement.Position.X, DrawingElement.Position.Y)

            End If
        Else
            LineP1 = Stamp.Leader.AllNodes.Item(1).Position
            LineP2 = Stamp.Leader.AllNodes.Item(2).Position
        End If

        ' Feature control frame rows always get angle 0. Other stamps get the angle computed along
        ' the leader or the position line, and AngleDiff is the plain difference of the two
        ' values.
        If Not (StampMoved Or currentTestStep.OverwriteStampAngle) Then
            If Not DrawingElement Is Nothing AndAlso DrawingElement.ElementType = EnumObjectType.FeatureControlFrameRow Then
                NewStampAngle = 0
            Else
                NewStampAngle = CalculateStampAngle(LineP1, LineP2)
                AngleDiff = Math.Max(NewStampAngle, CInt(StampAngleName)) - Math.Min(NewStampAngle, CInt(StampAngleName))
            End If

        End If

        ' With OverwriteStampAngle, the named angle or FreeAngle wins over the geometry, and any
        ' change to it forces AngleDiff to 5.
        If currentTestStep.OverwriteStampAngle Then
            If FreeAngle = -1 Then
                NewStampAngle = CInt(StampAngleName)
            Else
                NewStampAngle = FreeAngle
            End If

            If CInt(StampAngleName) <> NewStampAngle Then
                AngleDiff = 5
            End If
        End If

        ' The stamp is rebuilt only when the angle changes by more than 4 degrees: 90 against 93
        ' keeps the stamp, 90 against 95 rebuilds it. The difference has no wrap-around, so 355
        ' and 0 differ by 355.
        If CInt(StampAngleName) <> NewStampAngle And AngleDiff > 4 Then
            ' Without an element, one is built from the geometry the leader's second node is
            ' attached to, or else taken from the object cache under the new Number.
            If DrawingElement Is Nothing Then
                Dim ge As GeometryIntent = Stamp.Leader.AllNodes.Item(2).AttachedEntity
                If Not ge Is Nothing Then
                    DrawingElement = New DrawingElement(ge.Geometry)
                Else
                    DrawingElement = GetDrawingElement(Number, TestPlanType.Key)
                End If

            End If

            ' The position is read before Delete. It is stored multiplied by ten and is non-zero,
            ' so the following InsertStamp places the new stamp there with the new angle.
            Dim Position As Point2d = Stamp.Position
            Stamp.Delete()
            currentTestStep.StampAngle = NewStampAngle
            currentTestStep.Number = Number
            currentTestStep.StampPosition = New PointD(Position.X * 10, Position.Y * 10)
            mProjectHandler.SaveTestStep(currentTestStep, Project)
            InsertStamp(currentTestStep, DrawingElement)

            DrawingElement.SetNumber(Number, StampTestPlanType)
        Else

            ' Renumbers in place. The stamp cache entry, the object cache, the NUMBER attribute,
            ' the element, the test step and MAXNUMBER all follow the new number.
            If CurrentNumber <> Number Then
                'Create Stamp
                CreateStamp(CInt(StampAngleName))

                'Assign color and layer
                Dim layer As Layer = GetLayer(DrawingDocument)
                If Not layer Is Nothing Then Stamp.Layer = layer

                'Set Text
                Dim ge As GeometryIntent
                If DrawingElement Is Nothing Then
                    ge = Stamp.Leader.AllNodes.Item(2).AttachedEntity
                    If Not ge Is Nothing Then
                        DrawingElement = New DrawingElement(ge.Geometry)
                    Else
                        DrawingElement = GetDrawingElement(CurrentNumber, TestPlanType.Key)
                    End If
                End If

                Stamp.SetPromptResultText(Stamp.Definition.Sketch.TextBoxes.Item(1), Number)

                Dim StampInfoFromCache As StampInfo = mStampCache.Where(Function(s) s.Number = CurrentNumber AndAlso s.TestplanType Is TestPlanType).FirstOrDefault
                If Not StampInfoFromCache Is Nothing Then
                    StampInfoFromCache.Number = Number
                    StampInfoFromCache.Symbol = Stamp
                Else
                    mStampCache.Add(New StampInfo(Number, Stamp, TestPlanType))
                End If

                ' The old pair is removed before the new one is added, because AddObjectToCache
                ' skips a pair that is already present.
                RemoveObjectFromCache(CurrentNumber, TestPlanType)
                AddObjectToCache(DrawingElement.InventorObject, Number, TestPlanType)

                Dim oAttSet As AttributeSet = Stamp.AttributeSets.Item("TPAUTOMATION")
                If Not oAttSet Is Nothing Then
                    Dim oAttrib As Inventor.Attribute = oAttSet.Item("NUMBER")
                    If Not oAttrib Is Nothing Then
                        oAttrib.Value = Number
                    End If

                End If

                DrawingElement.SetNumber(Number, StampTestPlanType)
                currentTestStep.Number = Number
                mProjectHandler.SaveTestStep(currentTestStep, Project)

                'Update MaxNumber
                SetMaxNumber(Number, TestPlanType.Key)
            Else
                'Check if Number is the Max Number
                CreateStamp(CInt(StampAngleName))
                Dim layer As Layer = GetLayer(DrawingDocument)
                If Not layer Is Nothing Then
                    Stamp.Layer = layer
                Else
                    Stamp.Layer = Nothing
                End If

                SetMaxNumber(CurrentNumber, TestPlanType.Key)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs when a stamp symbol with a NUMBER attribute is deleted. The number is removed from
    ''' every element that carries it for the stamp's type, their test steps are deleted, and the
    ''' object cache is rebuilt after each removal until no element is found.
    ''' </summary>
    Public Sub SketchedSymbolDeleted(
                                ByVal SketchedSymbol As SketchedSymbol)

        Dim NumberAttribute As String = "NUMBER"

        If SketchedSymbol.Name.StartsWith("VDA_Stamp_") AndAlso AttributeHelper.Exists("NUMBER", SketchedSymbol) Then
            Dim StampNumber As Integer = AttributeHelper.GetIntValue("NUMBER", SketchedSymbol)
            Dim testplanTypeString As String = AttributeHelper.GetStringValue("TESTPLANTYPE", SketchedSymbol)

            Dim DrawingDocument As DrawingDocument = mInventorApplication.ActiveDocument
            UpdateObjectCache()

            Dim oinfo As InventorObjectInfo
            Do

                oinfo = mObjectCache2.Where(Function(o) o.Number = StampNumber AndAlso o.TypeKey = testplanTypeString).FirstOrDefault
                If Not oinfo Is Nothing Then
                    Dim DrawingElement As Object = oinfo.InventorObject
                    NumberAttribute = "NUMBER"

                    ' A table cell keeps its numbers on the owning table under NUMBER_column.row,
                    ' or under NUMBER when the cell attribute is absent. A frame row keeps its
                    ' numbers on the parent frame under NUMBER plus the row suffix.
                    If TypeOf (DrawingElement) Is TableCell Then
                        Dim tableCell As TableCell = CType(DrawingElement, TableCell)
                        Dim InventorTable As Inventor.CustomTable = tableCell.Table.InventorTable

                        Dim attName As String = "NUMBER_" & tableCell.ColumnIndex & "." & tableCell.RowIndex

                        If Not Nothing Is GetAttributeValueFromObject(InventorTable, "TPAUTOMATION", attName) Then
                            NumberAttribute = attName
                        End If
                        DrawingElement = InventorTable
                    ElseIf TypeOf (DrawingElement) Is FeatureControlFrameRow Then
                        Dim f As FeatureControlFrameRow = CType(DrawingElement, FeatureControlFrameRow)
                        DrawingElement = f.Parent
                        NumberAttribute = "NUMBER" & f.NumberSuffix()
                    End If

                    ' The attribute holds a list of type/number pairs as a string. Only the
                    ' matching pair is removed, and the attribute is written back only if other
                    ' pairs remain.
                    Dim Numbers As List(Of ObjectNumberInfo) = ObjectNumberInfo.GetNumbers(AttributeHelper.GetStringValue(NumberAttribute, DrawingElement))
                    Dim numberInfo As ObjectNumberInfo = Numbers.Where(Function(ni) ni.Number = StampNumber AndAlso ni.TypeKey = testplanTypeString).FirstOrDefault
                    If Not numberInfo Is Nothing Then
                        Numbers.Remove(numberInfo)

                        mProjectHandler.DeleteTestStep(numberInfo.Number, numberInfo.TypeKey)

                    End If
                    AttributeHelper.DeleteAttribute(DrawingElement, NumberAttribute)
                    If Numbers.Count > 0 Then
                        AttributeHelper.SetStringValue(NumberAttribute, ObjectNumberInfo.GetString(Numbers), DrawingElement)
                    End If

                    RemoveObjectFromCache(StampNumber, testplanTypeString)
                    ' Rebuilding after each removal lets the loop find the next element with the
                    ' same pair; it ends once a rebuild returns none.
                    UpdateObjectCache()

                End If

            Loop While Not oinfo Is Nothing

            ' Deletes the test step even when no element carried the number.
            mProjectHandler.DeleteTestStep(StampNumber, testplanTypeString)

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the object's TPAUTOMATION NUMBER attribute exists and equals
    ''' SearchedNumber; a missing attribute gives False.
    ''' </summary>
    Private Function IsSearchedElement(
                                      ByVal InventorObject As Object,
                                      ByVal SearchedNumber As Integer) As Boolean

        Dim result As Boolean = False

        Dim numberValue As Object = GetAttributeValueFromObject(InventorObject, "TPAUTOMATION", "NUMBER")
        If Not numberValue Is Nothing AndAlso CInt(numberValue) = SearchedNumber Then
            result = True
        End If

        Return result

    End Function

    ''' <summary>
    ''' Deletes every stamp whose number the deleted element carries. For tables, each cell's
    ''' NUMBER_column.row attribute on the table is read; for frames, each row's suffixed attribute
    ''' on the frame is read.
    ''' </summary>
    Public Sub DrawingElementDeleted(
                                    ByVal InventorObject As Object)

        If TypeOf (InventorObject) Is CustomTable Then
            Dim t As New Table(InventorObject)
            For Each c As TableCell In t.Cells
                Dim NumberAttribute As String = "NUMBER_" & c.ColumnIndex & "." & c.RowIndex
                DrawingElementDeleted(InventorObject, NumberAttribute)
            Next

        ElseIf TypeOf (InventorObject) Is FeatureControlFrame Then
            Dim f As FeatureControlFrame = CType(InventorObject, FeatureControlFrame)

            For Each r As FeatureControlFrameRow In f.FeatureControlFrameRows()
                Dim NumberAttribute As String = "NUMBER" & r.NumberSuffix
                DrawingElementDeleted(r.Parent, NumberAttribute)
            Next
        Else
            DrawingElementDeleted(InventorObject, "NUMBER")
        End If

    End Sub

    ''' <summary>
    ''' Each type/number pair in the attribute is resolved to a stamp through GetStamp. A failed
    ''' delete is shown in a message box and the remaining stamps are still handled.
    ''' </summary>
    Private Sub DrawingElementDeleted(
                                     ByVal InventorObject As Object,
                                     ByVal AttributeName As String)

        Dim Numbers As List(Of ObjectNumberInfo) = ObjectNumberInfo.GetNumbers(AttributeHelper.GetStringValue(AttributeName, InventorObject))
        Dim Symbol As SketchedSymbol
        For Each NumberInfo As ObjectNumberInfo In Numbers
            Symbol = GetStamp(NumberInfo)
            If Not Symbol Is Nothing Then
                Try
                    Symbol.Delete()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End If
        Next

    End Sub

    Public Function GetStamp(ByVal NumberInfo As ObjectNumberInfo) As SketchedSymbol
        Return GetStamp(NumberInfo.Number, NumberInfo.TypeKey)
    End Function
    ''' <summary>
    ''' Checks the stamp cache first, matching on the type key string, then scans every sheet.
    ''' </summary>
    Public Function GetStamp(
                             ByVal Number As Integer,
                             ByVal TypeKey As String) As SketchedSymbol

        Dim StampInfoFromCache As StampInfo = mStampCache.Where(Function(s) s.Number = Number And s.TestplanType.Key = TypeKey).FirstOrDefault
        If Not StampInfoFromCache Is Nothing Then
            Return StampInfoFromCache.Symbol
        End If

        Dim SheetList As List(Of Inventor.Sheet) = SheetHandler.GetSheetList(mInventorApplication.ActiveDocument)
        Dim SketchedSymbol As SketchedSymbol = Nothing
        Dim StampNumber As Integer
        Dim Found As Boolean = False
        Dim testPlanTypeString As String
        For Each sheet As Sheet In SheetList
            Dim SketchedSymbols As SketchedSymbols = sheet.SketchedSymbols
            For Each SketchedSymbol In SketchedSymbols
                If SketchedSymbol.Name.StartsWith("VDA_Stamp_") Then
                    StampNumber = AttributeHelper.GetIntValue("NUMBER", SketchedSymbol)
                    testPlanTypeString = AttributeHelper.GetStringValue("TESTPLANTYPE", SketchedSymbol)
                    If StampNumber = Number AndAlso testPlanTypeString = TypeKey Then
                        Found = True
                        Exit For
                    End If
                End If
            Next
            If Found Then
                Exit For
            End If
        Next

        ' The loop variable keeps the last symbol visited, so a miss must be reset to Nothing
        ' explicitly rather than returning an unrelated stamp.
        If Not Found Then
            SketchedSymbol = Nothing
        End If

        Return SketchedSymbol
    End Function

    ''' <summary>
    ''' Reads only the object cache, so it returns Nothing when UpdateObjectCache has not yet seen
    ''' the element. Each call wraps the cached object in a new DrawingElement.
    ''' </summary>
    Public Function GetDrawingElement(
                                     ByVal Number As Integer,
                                     ByVal TypeKey As String) As DrawingElement
        Dim Result As DrawingElement = Nothing

        Dim objectInfoFromCache As InventorObjectInfo = mObjectCache2.Where(Function(o) o.Number = Number AndAlso o.TypeKey = TypeKey).FirstOrDefault
        If Not objectInfoFromCache Is Nothing Then
            Result = New DrawingElement(objectInfoFromCache.InventorObject)
        End If

        Return Result
    End Function


    ''' <summary>
    ''' Reloads the definition cache from the active drawing, keeping only definitions whose names
    ''' start with "VDA_Stamp_".
    ''' </summary>
    Public Sub UpdateSketchedSymbolDefinitionCache()
        mStampDefinitionCache.Clear()

        Dim SketchedSymbolDefinitions As SketchedSymbolDefinitions = CType(mInventorApplication.ActiveDocument, DrawingDocument).SketchedSymbolDefinitions
        Dim SketchedSymbolDefinition As SketchedSymbolDefinition

        For Each SketchedSymbolDefinition In SketchedSymbolDefinitions

            If SketchedSymbolDefinition.Name.StartsWith("VDA_Stamp_") AndAlso Not mStampDefinitionCache.ContainsKey(SketchedSymbolDefinition.Name) Then
                mStampDefinitionCache.Add(SketchedSymbolDefinition.Name, SketchedSymbolDefinition)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Removes the attribute sets of every object that carries a number of this type, rescanning
    ''' after each pass. It stops once a rebuild finds no numbered objects of any type, or after
    ''' eleven passes.
    ''' </summary>
    Public Sub ClearInvalidObjects(ByVal TypeKey As String)

        Dim Counter As Integer = 0
        Do
            Counter += 1
            UpdateObjectCache()

            For Each info In mObjectCache2.Where(Function(io) io.TypeKey = TypeKey)
                AttributeHelper.DeleteAttributeSet(info.InventorObject)
            Next

        Loop While Counter <= 10 AndAlso mObjectCache2.Count <> 0


    End Sub

    ''' <summary>
    ''' Rebuilds the object cache by scanning every sheet for objects that carry number attributes:
    ''' dimensions, notes, hole thread and chamfer notes, frame rows, surface texture symbols,
    ''' non-stamp sketched symbols and table cells.
    ''' </summary>
    Public Sub UpdateObjectCache()

        mObjectCache2.Clear()

        Dim DrawingDocument As DrawingDocument = CType(mInventorApplication.ActiveDocument, DrawingDocument)
        Dim SheetList As List(Of Sheet) = SheetHandler.GetSheetList(DrawingDocument)
        Dim InventorObject As Object

        Dim ActiveSheet As Sheet = DrawingDocument.ActiveSheet

        For Each Sheet As Sheet In SheetList
            ' Each sheet is activated during the scan, and the sheet that was active before is
            ' activated again at the end.
            Sheet.Activate()

            'Dimensions
            Dim DrawingDimensions As DrawingDimensions = Sheet.DrawingDimensions
            For Each InventorObject In DrawingDimensions
                AddObjectToCache(InventorObject, "NUMBER")
            Next

            'Notes
            Dim DrawingNotes As DrawingNotes = Sheet.DrawingNotes
            For Each InventorObject In DrawingNotes
                AddObjectToCache(InventorObject, "NUMBER")
            Next

            'HoleThreadNotes
            Dim HoleNotes As HoleThreadNotes = Sheet.DrawingNotes.HoleThreadNotes
            For Each InventorObject In HoleNotes
                AddObjectToCache(InventorObject, "NUMBER")
            Next

            'ChamferNotes
            For Each InventorObject In Sheet.DrawingNotes.ChamferNotes
                AddObjectToCache(InventorObject, "NUMBER")
            Next

            'FeatureControlFrames Notes
            Dim FeatureControlFrames As FeatureControlFrames = Sheet.FeatureControlFrames
            For Each fcf As FeatureControlFrame In FeatureControlFrames
                Dim fcfRow As FeatureControlFrameRow

                For Each fcfRow In fcf.FeatureControlFrameRows
                    AddObjectToCache(fcfRow, "NUMBER" & fcfRow.NumberSuffix)
                Next
            Next

            'SymbolTest
            Dim SurfaceTextureSymbols As SurfaceTextureSymbols = Sheet.SurfaceTextureSymbols
            For Each InventorObject In SurfaceTextureSymbols
                AddObjectToCache(InventorObject, "NUMBER")
            Next

            'StampTest
            Dim SketchedSymbols As SketchedSymbols = Sheet.SketchedSymbols
            For Each InventorObject In SketchedSymbols
                ' Stamps themselves are left out; only the elements they mark belong in this
                ' cache.
                If Not CType(InventorObject, Inventor.SketchedSymbol).Name.StartsWith("VDA_Stamp_") Then
                    AddObjectToCache(InventorObject, "NUMBER")
                End If
            Next

            'Tables
            Dim CustomTables As CustomTables = Sheet.CustomTables
            For Each InventorTable As Inventor.CustomTable In CustomTables
                Dim table As New Table(InventorTable)
                Dim AttributeName As String

                For Each cell As TableCell In table.Cells
                    AttributeName = "NUMBER_" & cell.ColumnIndex & "." & cell.RowIndex
                    AddObjectToCache(cell, AttributeName)
                Next
            Next
        Next

        If Not ActiveSheet Is Nothing Then
            ActiveSheet.Activate()
        End If
    End Sub

    Private Sub RemoveObjectFromCache(
                                     ByVal Number As Integer,
                                     ByVal TestplanType As TestplanTypes.TestplanType)
        RemoveObjectFromCache(Number, TestplanType.Key)
    End Sub
    ''' <summary>
    ''' Pairs are unique in the cache, so removing the first match removes the entry entirely.
    ''' </summary>
    Private Sub RemoveObjectFromCache(
                                     ByVal Number As Integer,
                                     ByVal TypeKey As String)

        Dim oinfo As InventorObjectInfo = mObjectCache2.Where(Function(o) o.Number = Number And o.TypeKey = TypeKey).FirstOrDefault
        If Not oinfo Is Nothing Then
            mObjectCache2.Remove(oinfo)
        End If

    End Sub

    ''' <summary>
    ''' Adds the pair only for a real object and only when the pair is not yet cached.
    ''' </summary>
    Private Sub AddObjectToCache(
                                ByVal InventorObject As Object,
                                ByVal Number As Integer,
                                ByVal TestplanType As TestplanTypes.TestplanType)

        If Not InventorObject Is Nothing AndAlso mObjectCache2.LongCount(Function(o) o.Number = Number And o.TypeKey = TestplanType.Key) = 0 Then
            mObjectCache2.Add(New InventorObjectInfo(TestplanType.Key, Number, InventorObject))
        End If

    End Sub

    ''' <summary>
    ''' Reads the number list from the object that holds the attributes (the table for a cell, the
    ''' frame for a row). Each pair is cached against the cell or row itself, so later code can
    ''' recover the exact attribute name.
    ''' </summary>
    Private Sub AddObjectToCache(
                                 ByVal InventorObject As Object,
                                 ByVal AttributeNameNumber As String)

        Dim ObjectForAttributes As Object = InventorObject
        If TypeOf (InventorObject) Is TableCell Then
            ObjectForAttributes = CType(InventorObject, TableCell).Table.InventorTable
        ElseIf TypeOf (InventorObject) Is FeatureControlFrameRow Then
            ObjectForAttributes = CType(InventorObject, FeatureControlFrameRow).Parent
        End If

        If AttributeHelper.Exists(AttributeNameNumber, ObjectForAttributes) Then
            Dim NumbersAsString As String
            ' An attribute stored as an integer is rewritten as a string of the same value, so the
            ' list parsing and later writes all use the string form.
            If AttributeHelper.IsType(AttributeNameNumber, ObjectForAttributes, ValueTypeEnum.kIntegerType) Then
                'Convert int to string
                NumbersAsString = AttributeHelper.GetStringValue(AttributeNameNumber, ObjectForAttributes)
                AttributeHelper.DeleteAttribute(ObjectForAttributes, AttributeNameNumber)
                AttributeHelper.SetStringValue(AttributeNameNumber, NumbersAsString, ObjectForAttributes)
            Else
                NumbersAsString = AttributeHelper.GetStringValue(AttributeNameNumber, ObjectForAttributes)
            End If

            Dim Numbers As List(Of ObjectNumberInfo) = ObjectNumberInfo.GetNumbers(NumbersAsString)
            For Each number In Numbers

                If mObjectCache2.LongCount(Function(o) o.Number = number.Number AndAlso
                                   o.TypeKey = number.TypeKey) = 0 Then
                    mObjectCache2.Add(New InventorObjectInfo(number.TypeKey, number.Number, InventorObject))
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' True when no cached stamp of the active type already uses the number.
    ''' </summary>
    Public Function IsValidNumber(ByVal Number As Integer) As Boolean
        Return mStampCache.LongCount(Function(s) s.Number = Number AndAlso s.TestplanType Is TestplanTypeHandler.Instance.ActiveType) = 0
    End Function

    ''' <summary>
    ''' Returns the numbers in cache order, duplicates included.
    ''' </summary>
    Public Function GetUsedNumbers() As List(Of Integer)

        Dim result As New List(Of Integer)

        result.AddRange(mStampCache.Where(Function(s) s.TestplanType Is TestplanTypeHandler.Instance.ActiveType).Select(Function(s) s.Number))

        Return result
    End Function

    Public Sub SetMaxNumber(
                           ByVal Number As Integer,
                           ByVal TypeKey As String)
        SetMaxNumber(Number, TypeKey, False)
    End Sub

    Public Sub SetMaxNumber(
                           ByVal Number As Integer,
                           ByVal TypeKey As String,
                           ByVal Overwrite As Boolean)
        SetMaxNumber(Number, TypeKey, Overwrite, Nothing)
    End Sub

    ''' <summary>
    ''' Stores the highest used number per type key in the MAXNUMBER list attribute. The target is
    ''' the given or active sheet in per-sheet mode, otherwise the document. If the list holds K =
    ''' 7, a call with 5 leaves 7, while Overwrite sets 5.
    ''' </summary>
    Public Sub SetMaxNumber(
                           ByVal Number As Integer,
                           ByVal TypeKey As String,
                           ByVal Overwrite As Boolean,
                           ByVal Sheet As Object)

        Dim Document As DrawingDocument = mInventorApplication.ActiveDocument
        Dim we As Object
        If SettingsHandler.GetHandler.SymbolsForActiveSheetOnly Then
            If Sheet Is Nothing Then
                we = Document.ActiveSheet
            Else
                we = Sheet
            End If
        Else
            we = Document
        End If

        Dim MaxNumber As String = ""
        If AttributeHelper.Exists("MAXNUMBER", we) Then
            MaxNumber = AttributeHelper.GetStringValue("MAXNUMBER", we)
            ' An integer-typed MAXNUMBER is converted to a string attribute before the list is
            ' parsed and rewritten.
            If AttributeHelper.IsType("MAXNUMBER", we, ValueTypeEnum.kIntegerType) Then
                AttributeHelper.DeleteAttribute(we, "MAXNUMBER")
                AttributeHelper.SetStringValue("MAXNUMBER", MaxNumber, we)
            End If
        End If

        Dim numberList As List(Of ObjectNumberInfo) = ObjectNumberInfo.GetNumbers(MaxNumber)
        Dim numberInfo As ObjectNumberInfo = numberList.Where(Function(n) n.TypeKey = TypeKey).FirstOrDefault

        If numberInfo Is Nothing Then
            numberInfo = New ObjectNumberInfo(TypeKey, Number)
            numberList.Add(numberInfo)
        ElseIf Overwrite Then
            numberInfo.Number = Number
        Else
            numberInfo.Number = Math.Max(numberInfo.Number, Number)
        End If

        Dim NewNumberString As String = ObjectNumberInfo.GetString(numberList)

        ' The attribute is written only when the rebuilt list differs from the stored text,
        ' ignoring case.
        If String.Equals(MaxNumber, NewNumberString, StringComparison.OrdinalIgnoreCase) = False Then
            AttributeHelper.SetStringValue("MAXNUMBER", NewNumberString, we)
        End If

    End Sub

    ''' <summary>
    ''' Returns the stored maximum for the type plus one, read from the same target that
    ''' SetMaxNumber writes to. A missing attribute or type entry is recorded as 0, so the first
    ''' number is 1.
    ''' </summary>
    Public Function GetNextNumber(ByVal TypeKey As String) As Integer
        Dim Document As DrawingDocument = mInventorApplication.ActiveDocument
        Dim we As Object
        If SettingsHandler.GetHandler.SymbolsForActiveSheetOnly Then
            we = Document.ActiveSheet
        Else
            we = Document
        End If

        If Not AttributeHelper.Exists("MAXNUMBER", we) Then
            SetMaxNumber(0, TypeKey, True)
        End If

        Dim maxnumberString As String
        If AttributeHelper.IsType("MAXNUMBER", we, ValueTypeEnum.kIntegerType) Then
            maxnumberString = AttributeHelper.GetStringValue("MAXNUMBER", we)
            AttributeHelper.DeleteAttribute(we, "MAXNUMBER")
            AttributeHelper.SetStringValue("MAXNUMBER", maxnumberString, we)
        Else
            maxnumberString = AttributeHelper.GetStringValue("MAXNUMBER", we)
        End If

        Dim numberList As List(Of ObjectNumberInfo) = ObjectNumberInfo.GetNumbers(maxnumberString)
        Dim oNumberinfo = numberList.Where(Function(n) n.TypeKey = TypeKey).FirstOrDefault

        Dim result As Integer

        If oNumberinfo Is Nothing Then
            result = 0
            SetMaxNumber(0, TypeKey, True)
        Else
            result = oNumberinfo.Number
        End If

        Return result + 1


    End Function

    ''' <summary>
    ''' Deletes every stamp of the active type on all sheets, matching the name prefix regardless of
    ''' case. It then strips the numbered attribute sets of that type and deletes the project data
    ''' for the type.
    ''' </summary>
    Public Sub DeleteAll()

        Dim TypeKey = TestplanTypeHandler.Instance.ActiveType.Key
        Dim SheetList As List(Of Inventor.Sheet) = SheetHandler.GetSheetList(mInventorApplication.ActiveDocument)

        For Each oSheet As Sheet In SheetList

            For Each oSketchedSymbol As SketchedSymbol In oSheet.SketchedSymbols
                If oSketchedSymbol.Name.ToUpper.StartsWith("VDA_Stamp_".ToUpper) AndAlso
                      AttributeHelper.GetStringValue("TESTPLANTYPE", oSketchedSymbol) = TypeKey Then
                    oSketchedSymbol.Delete()
                End If
            Next

        Next

        'Weil DeleteAll wird nur im aktiven Format aufgerufen wird, wird an dieser
        'Stelle auf den Typ eingeschränkt. Ggf. muss geprüft werden, ob eine Prüfung
        'bei einem Format, dass nicht aktiviert ist, möglich är
        ClearInvalidObjects(TypeKey)
        mProjectHandler.DeleteProject(TypeKey)

    End Sub

End Class
