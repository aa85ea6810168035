' Wraps one annotation from an Inventor drawing sheet (dimension, note, feature control frame row,
' surface texture symbol, sketch, sketched symbol or table cell) and derives the sheet coordinates
' used to place a numbered stamp for it. The constructor classifies the object, then fills
' position, leader point, owning view and default dimension class in that order, because several
' leader rules start from the already computed position and the surface texture rule needs the
' view. Leader offsets come from the stamp definition of the active test plan type. The stamp
' number is cached in memory and persisted as a string attribute on the Inventor object, its
' parent frame or its parent table, with one entry per type key.
Imports System.Runtime.CompilerServices
Imports Inventor
Imports Talratra.Testplan.Common.CommonTolerances
Public Class DrawingElement
    Dim mInventorObject As Object
    Dim mLeaderPoint As DrawingPoint
    Dim mPosition As DrawingPoint
    Dim mObjectType As EnumObjectType
    ''' <summary>
    ''' Stays Nothing when no view contains the element's reference point, or when any lookup in
    ''' InitView throws.
    ''' </summary>
    Dim mView As DrawingView
    ''' <summary>
    ''' -2 marks the number as not yet loaded. GetNumber reads the attribute only while it holds
    ''' this value, and it is also what GetNumber returns when no entry exists for the type key.
    ''' </summary>
    Dim mNumber As Integer = -2
    Dim mDefaultDimensionClass As EnumDimensionClass = EnumDimensionClass.Undefined

    ''' <summary>
    ''' Classifies the object by its runtime interface. Dimension subtypes are tested first, so a
    ''' chamfer note that is a DrawingDimension becomes ChamferNote in the first branch, and one
    ''' that is a LeaderNote becomes ChamferNote in the second. An object matching none of the tests
    ''' keeps the default value of mObjectType.
    ''' </summary>
    Public Sub New(ByVal InventorObject As Object)
        mInventorObject = InventorObject

        If TypeOf mInventorObject Is DrawingDimension Then
            If TypeOf mInventorObject Is HoleThreadNote Then
                mObjectType = EnumObjectType.HoleThreadNote
            ElseIf TypeOf mInventorObject Is ChamferNote Then
                mObjectType = EnumObjectType.ChamferNote
            Else
                mObjectType = EnumObjectType.Dimension
            End If
        ElseIf TypeOf mInventorObject Is LeaderNote Then
            If TypeOf mInventorObject Is ChamferNote Then
                mObjectType = EnumObjectType.ChamferNote
            Else
                mObjectType = EnumObjectType.LeaderNote
            End If

        ElseIf TypeOf mInventorObject Is DrawingNote Then
            mObjectType = EnumObjectType.DrawingNote
        ElseIf TypeOf mInventorObject Is FeatureControlFrameRow Then
            mObjectType = EnumObjectType.FeatureControlFrameRow
        ElseIf TypeOf mInventorObject Is SurfaceTextureSymbol Then
            mObjectType = EnumObjectType.SurfaceTextureSymbol
        ElseIf TypeOf mInventorObject Is Sketch Then
            mObjectType = EnumObjectType.Sketch
        ElseIf TypeOf mInventorObject Is SketchedSymbol Then
            mObjectType = EnumObjectType.SketchedSymbol
        ElseIf TypeOf mInventorObject Is TableCell Then
            mObjectType = EnumObjectType.TableCell
        End If

        ' Order matters: InitLeaderPoint reads mPosition for sketches, feature control frame rows,
        ' surface texture symbols and sketched symbols, so InitPosition must run first.
        Call InitPosition()
        Call InitLeaderPoint()
        ' For surface texture symbols InitLeaderPoint may already have set mView; this call runs
        ' the lookup again and may reassign it.
        Call InitView()
        Call InitDimensionClass()
    End Sub

    ''' <summary>
    ''' Creates a placeholder with no Inventor object, anchored at (5, 5). SetNumber then keeps the
    ''' number only in memory, GetNumber never touches attributes, and View stays Nothing.
    ''' </summary>
    Public Sub New()
        'Used for dummy element in Drawing area
        mObjectType = EnumObjectType.Free
        mPosition = New DrawingPoint(5, 5)
        mLeaderPoint = New DrawingPoint(5, 5)
    End Sub

    Public ReadOnly Property ElementType As EnumObjectType
        Get
            Return mObjectType
        End Get
    End Property
    ''' <summary>
    ''' Only plain dimensions get a class: angular general dimensions become Angle and every other
    ''' DrawingDimension becomes Length. Hole thread notes and chamfer notes stay Undefined because
    ''' they carry their own object type.
    ''' </summary>
    Private Sub InitDimensionClass()
        Select Case mObjectType
            Case EnumObjectType.Dimension
                Select Case CType(mInventorObject, Inventor.DrawingDimension).Type
                    Case Inventor.ObjectTypeEnum.kAngularGeneralDimensionObject
                        mDefaultDimensionClass = EnumDimensionClass.Angle
                    Case Else
                        mDefaultDimensionClass = EnumDimensionClass.Length
                End Select
            Case Else
                mDefaultDimensionClass = EnumDimensionClass.Undefined
        End Select
    End Sub
    ''' <summary>
    ''' Picks the element's anchor on the sheet. For dimensions this is a corner of the text range
    ''' box; for notes, frames, symbols and sketches it is the object's Position; for a table cell
    ''' it is the cell centre.
    ''' </summary>
    Private Sub InitPosition()
        Dim OffsetX As Double = TestplanTypeHandler.Instance.ActiveType.StampDefinition.OffsetX

        mPosition = New DrawingPoint()

        Select Case mObjectType
            Case EnumObjectType.Dimension, EnumObjectType.HoleThreadNote
                Dim _ID As Inventor.DrawingDimension = CType(mInventorObject, Inventor.DrawingDimension)

                ' Default anchor is the bottom-right corner of the dimension text (MaxPoint.X,
                ' MinPoint.Y).
                mPosition.X = _ID.Text.RangeBox.MaxPoint.X
                mPosition.Y = _ID.Text.RangeBox.MinPoint.Y
                ' Ordinate dimensions choose the corner by the side they are measured from: Left
                ' and Top keep bottom-right, Right uses bottom-left and Bottom uses top-right.
                If modHelperFunctions.GetInventorObjectType(mInventorObject) = Inventor.ObjectTypeEnum.kOrdinateDimensionObject Then
                    Select Case modHelperFunctions.GetOrdinateDimensionPosition(CType(InventorObject, OrdinateDimension))
                        Case EnumDimensionPosition.Left, EnumDimensionPosition.Top
                            mPosition.X = _ID.Text.RangeBox.MaxPoint.X
                            mPosition.Y = _ID.Text.RangeBox.MinPoint.Y
                        Case EnumDimensionPosition.Right
                            mPosition.X = _ID.Text.RangeBox.MinPoint.X
                            mPosition.Y = _ID.Text.RangeBox.MinPoint.Y
                        Case EnumDimensionPosition.Bottom
                            mPosition.X = _ID.Text.RangeBox.MaxPoint.X
                            mPosition.Y = _ID.Text.RangeBox.MaxPoint.Y
                    End Select
                End If
            Case EnumObjectType.DrawingNote, EnumObjectType.LeaderNote
                Dim _InventorObject As Inventor.DrawingNote = CType(mInventorObject, Inventor.DrawingNote)
                mPosition.X = _InventorObject.Position.X
                mPosition.Y = _InventorObject.Position.Y
            Case EnumObjectType.FeatureControlFrameRow
                ' A row has no position of its own, so all rows of one frame share the frame's
                ' position; InitLeaderPoint later spreads them vertically.
                Dim _FCFRow As FeatureControlFrameRow = mInventorObject
                Dim _FCF As FeatureControlFrame = _FCFRow.Parent

                mPosition.X = _FCF.Position.X
                mPosition.Y = _FCF.Position.Y
            Case EnumObjectType.SurfaceTextureSymbol
                Dim STS As Inventor.SurfaceTextureSymbol = mInventorObject
                mPosition.X = STS.Position.X
                mPosition.Y = STS.Position.Y
            Case EnumObjectType.Sketch
                Dim SK As Inventor.DrawingSketch = mInventorObject
                mPosition.X = SK.Position.X
                mPosition.Y = SK.Position.Y
            Case EnumObjectType.SketchedSymbol
                Dim SKS As Inventor.SketchedSymbol = mInventorObject
                mPosition.X = SKS.Position.X
                mPosition.Y = SKS.Position.Y
            Case EnumObjectType.TableCell
                Dim TableCellObj As TableCell = mInventorObject
                ' Centre of the cell, with Y1 taken as the upper edge. Example: X1 = 10, X2 = 14,
                ' Y1 = 8, Y2 = 6 gives (12, 7).
                mPosition.X = TableCellObj.X1 + ((TableCellObj.X2 - TableCellObj.X1) / 2)
                mPosition.Y = TableCellObj.Y1 - ((TableCellObj.Y1 - TableCellObj.Y2) / 2)
            Case EnumObjectType.ChamferNote
                Dim _InventorObject As Inventor.ChamferNote = CType(mInventorObject, Inventor.ChamferNote)

                mPosition.X = _InventorObject.Position.X
                mPosition.Y = _InventorObject.Position.Y
            Case Else 'EnumObjectType.Free
        End Select
    End Sub
    ''' <summary>
    ''' Computes where the stamp's leader attaches, offset from the anchor by OffsetX and OffsetY of
    ''' the active stamp definition. For orientations treated as rotated, the two offsets swap
    ''' roles, so OffsetY shifts along X and OffsetX shifts along Y.
    ''' </summary>
    Private Sub InitLeaderPoint()
        ' The offsets are read once here, so a later change of the active test plan type does not
        ' move elements that already exist.
        Dim OffsetX As Double = TestplanTypeHandler.Instance.ActiveType.StampDefinition.OffsetX
        Dim OffsetY As Double = TestplanTypeHandler.Instance.ActiveType.StampDefinition.OffsetY
        mLeaderPoint = New DrawingPoint

        Select Case mObjectType
            Case EnumObjectType.Dimension, EnumObjectType.HoleThreadNote
                Dim _ID As Inventor.DrawingDimension = mInventorObject
                _ID = mInventorObject
                Dim _MaxPointX, _MinPointX, _MaxPointY, _MinPointY As Double
                _MaxPointX = _ID.Text.RangeBox.MaxPoint.X
                _MinPointX = _ID.Text.RangeBox.MinPoint.X
                _MaxPointY = _ID.Text.RangeBox.MaxPoint.Y
                _MinPointY = _ID.Text.RangeBox.MinPoint.Y

                ' Default: left of and above the text's bottom-left corner. Example with OffsetX =
                ' 5, OffsetY = 2 and a text box from (100, 50) to (120, 56): the leader point is
                ' (95, 52).
                mLeaderPoint.X = _ID.Text.RangeBox.MinPoint.X - OffsetX
                mLeaderPoint.Y = _ID.Text.RangeBox.MinPoint.Y + OffsetY

                If _ID.Type = Inventor.ObjectTypeEnum.kLinearGeneralDimensionObject Then
                    Dim _LinearGeneralDimension As Inventor.LinearGeneralDimension = CType(_ID, Inventor.LinearGeneralDimension)

                    ' Vertical linear dimensions use the rotated placement at the text's
                    ' bottom-right corner; with the numbers above this gives (118, 45).
                    If _LinearGeneralDimension.DimensionType = DimensionTypeEnum.kVerticalDimension Then
                        mLeaderPoint.X = _ID.Text.RangeBox.MaxPoint.X - OffsetY
                        mLeaderPoint.Y = _ID.Text.RangeBox.MinPoint.Y - OffsetX

                    ElseIf _LinearGeneralDimension.DimensionType = DimensionTypeEnum.kHorizontalDimension Then
                        ' A horizontal dimension switches to the rotated placement only when both
                        ' extension lines are themselves horizontal. Any exception while reading
                        ' the extension lines leaves the default point in place.
                        Try
                            If Not _LinearGeneralDimension.ExtensionLineOne Is Nothing And Not _LinearGeneralDimension.ExtensionLineTwo Is Nothing Then
                                If TypeOf _LinearGeneralDimension.ExtensionLineOne Is Inventor.LineSegment2d And TypeOf _LinearGeneralDimension.ExtensionLineTwo Is Inventor.LineSegment2d Then
                                    Dim _ELS1, _ELS2 As Inventor.LineSegment2d
                                    _ELS1 = CType(_LinearGeneralDimension.ExtensionLineOne, Inventor.LineSegment2d)
                                    _ELS2 = CType(_LinearGeneralDimension.ExtensionLineTwo, Inventor.LineSegment2d)
                                    ' Y values are multiplied by 100 and truncated before
                                    ' comparing, so line ends that agree to two decimals count as
                                    ' level; 3.456 and 3.451 both give 345.
                                    If Math.Truncate(_ELS1.StartPoint.Y * 100) = Math.Truncate(_ELS1.EndPoint.Y * 100) And Math.Truncate(_ELS2.StartPoint.Y * 100) = Math.Truncate(_ELS2.EndPoint.Y * 100) Then
                                        mLeaderPoint.X = _ID.Text.RangeBox.MaxPoint.X - OffsetY
                                        mLeaderPoint.Y = _ID.Text.RangeBox.MinPoint.Y - OffsetX
                                    End If
                                End If

                            End If
                        Catch E As Exception
                            'do nothing
                        End Try

                    ElseIf _LinearGeneralDimension.DimensionType = DimensionTypeEnum.kAlignedDimension Then
                        ' Only one extension line is checked: the first when present, otherwise
                        ' the second. If the first exists but is not a LineSegment2d, the second
                        ' is not tried and _ELS stays Nothing.
                        Dim _ELS As Inventor.LineSegment2d = Nothing
                        Try
                            If Not _LinearGeneralDimension.ExtensionLineOne Is Nothing Then
                                If TypeOf _LinearGeneralDimension.ExtensionLineOne Is Inventor.LineSegment2d Then
                                    _ELS = CType(_LinearGeneralDimension.ExtensionLineOne, Inventor.LineSegment2d)
                                End If
                            ElseIf Not _LinearGeneralDimension.ExtensionLineTwo Is Nothing Then
                                If TypeOf _LinearGeneralDimension.ExtensionLineTwo Is Inventor.LineSegment2d Then
                                    _ELS = CType(_LinearGeneralDimension.ExtensionLineTwo, Inventor.LineSegment2d)
                                End If

                            End If
                        Catch E As Exception
                            'do nothing
                        End Try
                        If Not _ELS Is Nothing Then
                            If Math.Truncate(_ELS.StartPoint.Y * 100) = Math.Truncate(_ELS.EndPoint.Y * 100) Then
                                mLeaderPoint.X = _ID.Text.RangeBox.MaxPoint.X - OffsetY
                                mLeaderPoint.Y = _ID.Text.RangeBox.MinPoint.Y - OffsetX
                            End If
                        End If


                    End If
                End If

                ' Ordinate dimensions override whatever was set above, using one placement per
                ' measuring side. Top and Bottom use the rotated form, Left matches the default,
                ' and Right moves the point to the right of the text.
                If _ID.Type = Inventor.ObjectTypeEnum.kOrdinateDimensionObject Then
                    Select Case modHelperFunctions.GetOrdinateDimensionPosition(CType(InventorObject, OrdinateDimension))
                        Case EnumDimensionPosition.Left 'From Left
                            mLeaderPoint.X = _ID.Text.RangeBox.MinPoint.X - OffsetX
                            mLeaderPoint.Y = _ID.Text.RangeBox.MinPoint.Y + OffsetY
                        Case EnumDimensionPosition.Top ' From Top
                            mLeaderPoint.X = _ID.Text.RangeBox.MaxPoint.X - OffsetY
                            mLeaderPoint.Y = _ID.Text.RangeBox.MaxPoint.Y + OffsetX
                        Case EnumDimensionPosition.Right 'From Right
                            mLeaderPoint.X = _ID.Text.RangeBox.MaxPoint.X + OffsetX
                            mLeaderPoint.Y = _ID.Text.RangeBox.MinPoint.Y + OffsetY
                        Case EnumDimensionPosition.Bottom 'From Bottom
                            mLeaderPoint.X = _ID.Text.RangeBox.MaxPoint.X - OffsetY
                            mLeaderPoint.Y = _ID.Text.RangeBox.MinPoint.Y - OffsetX
                    End Select
                End If
            Case EnumObjectType.DrawingNote, EnumObjectType.LeaderNote
                Dim _InventorObject As Inventor.DrawingNote = CType(mInventorObject, Inventor.DrawingNote)
                ' Notes attach left of and above the bottom-left corner of their range box, the
                ' same as the default dimension case.
                mLeaderPoint.X = _InventorObject.RangeBox.MinPoint.X - OffsetX
                mLeaderPoint.Y = _InventorObject.RangeBox.MinPoint.Y + OffsetY
            Case EnumObjectType.Sketch
                ' Sketches use the default offset from their Position.
                mLeaderPoint.X = mPosition.X - OffsetX
                mLeaderPoint.Y = mPosition.Y + OffsetY
            Case EnumObjectType.FeatureControlFrameRow
                Dim _FCFRow As Inventor.FeatureControlFrameRow = CType(mInventorObject, Inventor.FeatureControlFrameRow)
                Dim _FCF As Inventor.FeatureControlFrame = _FCFRow.Parent

                ' The direction comes from the first leader node only. If that node lies left of
                ' the frame, the leader point goes left by 1.5 times OffsetX; otherwise it goes
                ' right. With no leader nodes the fallback value lies 0.01 left of the frame, so
                ' the direction becomes -1.
                Dim _LeaderPointX As Double = _FCF.Position.X
                Dim _LeadNodeX As Double = _FCF.Position.X - 0.01
                For Each _LeadNode As LeaderNode In _FCF.Leader.AllNodes
                    _LeadNodeX = _LeadNode.Position.X
                    Exit For
                Next

                Dim _DirX As Double = 1
                If _LeadNodeX < _LeaderPointX Then
                    _DirX = -1
                End If

                ' Each row gets its own vertical slot around the frame position. The row index is
                ' centred on the row count, and non-negative results move one step further, which
                ' leaves a gap at the middle. Example with three rows: indices 0, 1, 2 become
                ' -1.5, -0.5 and 1.5, giving Y offsets of +3, +1 and -3 times OffsetY. With two
                ' rows, -1 and 1 give +2 and -2 times OffsetY.
                Dim _FCFCol As List(Of FeatureControlFrameRow) = (From _FCFRow1 As FeatureControlFrameRow In _FCF.FeatureControlFrameRows).ToList
                Dim _Index As Double = _FCFCol.IndexOf(_FCFRow)
                _Index -= _FCFCol.Count() / 2
                If _Index = -0.5 Then
                    _Index = -0.5
                ElseIf _Index >= 0 Then
                    _Index += 1
                End If
                mLeaderPoint.X = mPosition.X + (_DirX * OffsetX * 1.5)
                mLeaderPoint.Y = mPosition.Y + ((-_Index) * 2 * OffsetY)
            Case EnumObjectType.SurfaceTextureSymbol
                Dim STS As Inventor.SurfaceTextureSymbol = mInventorObject
                ' Tries to find the straight line the symbol sits on, then places the leader point
                ' according to that line's direction and which side of the owning view's Position
                ' it lies on.
                Dim DrawingLine = False

                Dim _Point1 As Inventor.Point2d
                Dim _Point2 As Inventor.Point2d

                Dim _Sheet As Inventor.Sheet
                _Sheet = STS.Parent

                If Not _Sheet Is Nothing Then
                    If Not STS.Leader.RootNode Is Nothing Then
                        'Try to find a drawinline in the vicinity of the root node on the same sheet
                        Dim _ObjectsEnumerator As ObjectsEnumerator
                        ' First strategy: take the first object found at the leader root node. It
                        ' counts only when it is a drawing curve segment whose geometry is a line
                        ' segment.
                        _ObjectsEnumerator = _Sheet.FindUsingPoint(STS.Leader.RootNode.Position)

                        If _ObjectsEnumerator.Count > 0 Then
                            Dim _DES As Object = _ObjectsEnumerator.Item(1)
                            If modHelperFunctions.GetInventorObjectType(_DES) = ObjectTypeEnum.kDrawingCurveSegmentObject Then
                                Dim _DCS As Inventor.DrawingCurveSegment
                                _DCS = _DES
                                If _DCS.GeometryType = Curve2dTypeEnum.kLineSegmentCurve2d Then
                                    Dim _LineSeg2D As Inventor.LineSegment2d
                                    _LineSeg2D = _DCS.Geometry
                                    _Point1 = _LineSeg2D.StartPoint
                                    _Point2 = _LineSeg2D.EndPoint
                                    DrawingLine = True
                                End If
                            End If
                        End If
                        If DrawingLine = False Then
                            ' The fallback applies only when the leader has exactly two nodes at
                            ' the same position, within 0.00001. Every node with an attached
                            ' entity is examined, and later matches overwrite earlier points; a
                            ' linear dimension contributes its first extension line.
                            If STS.Leader.AllNodes.Count = 2 Then
                                Dim _LeadNode1 As Inventor.LeaderNode = STS.Leader.AllNodes(1)
                                Dim _LeadNode2 As Inventor.LeaderNode = STS.Leader.AllNodes(2)
                                If Math.Abs(_LeadNode1.Position.X - _LeadNode2.Position.X) < 0.00001 AndAlso Math.Abs(_LeadNode1.Position.Y - _LeadNode2.Position.Y) < 0.00001 Then
                                    'Try to get an attached line from Leadnode2
                                    For Each _LeadNode As Object In STS.Leader.AllNodes
                                        If Not _LeadNode.AttachedEntity Is Nothing Then
                                            Dim _AttachedGeomety As Object
                                            _AttachedGeomety = _LeadNode.AttachedEntity.Geometry
                                            Dim _AttachedGeomtyType As ObjectTypeEnum
                                            _AttachedGeomtyType = modHelperFunctions.GetInventorObjectType(_AttachedGeomety)

                                            If _AttachedGeomtyType = ObjectTypeEnum.kDrawingCurveObject Then
                                                Dim _Curve As Inventor.DrawingCurve
                                                _Curve = _AttachedGeomety
                                                If _Curve.CurveType = CurveTypeEnum.kLineSegmentCurve Then
                                                    _Point1 = _Curve.StartPoint
                                                    _Point2 = _Curve.EndPoint
                                                End If

                                            ElseIf _AttachedGeomtyType = ObjectTypeEnum.kLinearGeneralDimensionObject Then

                                                Dim _GeneralDimension As Inventor.LinearGeneralDimension = _AttachedGeomety
                                                _Point1 = _GeneralDimension.ExtensionLineOne.StartPoint
                                                _Point2 = _GeneralDimension.ExtensionLineOne.EndPoint
                                            End If

                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If

                ' The view is needed to decide the side, and the constructor has not called
                ' InitView yet at this point.
                If mView Is Nothing Then
                    Call InitView()
                End If

                ' Default placement, also kept when no line or view is found: left by OffsetX and
                ' up by twice OffsetY.
                mLeaderPoint.X = mPosition.X - OffsetX
                mLeaderPoint.Y = mPosition.Y + (2 * OffsetY)

                If Not mView Is Nothing AndAlso Not _Point1 Is Nothing AndAlso Not _Point2 Is Nothing Then
                    'Vertical line
                    If Math.Abs(_Point1.X - _Point2.X) < 0.00001 Then
                        ' A vertical line left of the view's Position puts the leader point left
                        ' and below; a line on the right puts it right and above, using the
                        ' rotated offsets.
                        If _Point1.X < mView.Position.X Then
                            mLeaderPoint.X = mPosition.X - (2 * OffsetY)
                            mLeaderPoint.Y = mPosition.Y - OffsetX
                        Else
                            mLeaderPoint.X = mPosition.X + (2 * OffsetY)
                            mLeaderPoint.Y = mPosition.Y + OffsetX
                        End If
                    End If

                    'Horizontal line
                    If Math.Abs(_Point1.Y - _Point2.Y) < 0.00001 Then
                        ' Runs after the vertical test, so a line whose ends coincide ends up with
                        ' this horizontal rule. A line above the view's Position keeps the default
                        ' point; a line below mirrors it to the right and down.
                        If _Point1.Y > mView.Position.Y Then
                            mLeaderPoint.X = mPosition.X - OffsetX
                            mLeaderPoint.Y = mPosition.Y + (2 * OffsetY)
                        Else
                            mLeaderPoint.X = mPosition.X + OffsetX
                            mLeaderPoint.Y = mPosition.Y - (2 * OffsetY)
                        End If
                    End If
                End If
            Case EnumObjectType.SketchedSymbol
                ' Sketched symbols attach up and to the left, at twice the offsets.
                mLeaderPoint.X = mPosition.X - (2 * OffsetX)
                mLeaderPoint.Y = mPosition.Y + (2 * OffsetY)
            Case EnumObjectType.TableCell
                Dim TableCellObj As TableCell = InventorObject
                ' Table cells attach at the cell's left edge, halfway between Y1 and Y2.
                mLeaderPoint.X = TableCellObj.X1
                mLeaderPoint.Y = TableCellObj.Y1 - ((TableCellObj.Y1 - TableCellObj.Y2) / 2)
            Case EnumObjectType.ChamferNote
                Dim _ChamferNote As Inventor.ChamferNote
                _ChamferNote = mInventorObject
                mLeaderPoint.X = _ChamferNote.RangeBox.MinPoint.X - OffsetX
                mLeaderPoint.Y = _ChamferNote.RangeBox.MinPoint.Y + OffsetY

        End Select
    End Sub
    ''' <summary>
    ''' Finds the drawing view that holds the geometry the element refers to. Dimensions use their
    ''' geometry intents and try later intents only while no view has been found. Leader notes,
    ''' chamfer notes, frames and surface texture symbols use the first leaf node's attached entity.
    ''' The outer Try swallows any failure and leaves mView as it was.
    ''' </summary>
    Private Sub InitView()
        Try
            Select Case mObjectType
                Case EnumObjectType.Dimension, EnumObjectType.HoleThreadNote
                    Dim _ID As Inventor.DrawingDimension = CType(mInventorObject, Inventor.DrawingDimension)
                    Select Case _ID.Type
                        Case Inventor.ObjectTypeEnum.kLinearGeneralDimensionObject
                            Dim _LGD As Inventor.LinearGeneralDimension
                            _LGD = CType(_ID, Inventor.LinearGeneralDimension)
                            Try
                                ' IntentOne is tried in its own Try, so a failure there still lets
                                ' IntentTwo be checked.
                                mView = GetViewFromIntent(_LGD.IntentOne)
                            Catch ex As Exception

                            End Try
                            If mView Is Nothing Then
                                If Not _LGD.IntentTwo Is Nothing Then
                                    mView = GetViewFromIntent(_LGD.IntentTwo)
                                End If
                            End If
                        Case Inventor.ObjectTypeEnum.kOrdinateDimensionObject
                            Dim _OD As Inventor.OrdinateDimension
                            _OD = CType(_ID, Inventor.OrdinateDimension)
                            Try
                                mView = GetViewFromIntent(_OD.Intent)
                            Catch ex As Exception

                            End Try
                        Case Inventor.ObjectTypeEnum.kAngularGeneralDimensionObject
                            Dim _AGD As Inventor.AngularGeneralDimension
                            _AGD = CType(_ID, Inventor.AngularGeneralDimension)
                            Try
                                mView = GetViewFromIntent(_AGD.IntentOne)
                            Catch ex As Exception

                            End Try
                            If mView Is Nothing Then
                                If Not _AGD.IntentTwo Is Nothing Then
                                    mView = GetViewFromIntent(_AGD.IntentTwo)
                                    If mView Is Nothing Then
                                        If Not _AGD.IntentThree Is Nothing Then
                                            mView = GetViewFromIntent(_AGD.IntentThree)
                                        End If
                                    End If
                                End If
                            End If
                        Case Inventor.ObjectTypeEnum.kDiameterGeneralDimensionObject
                            Dim _DGD As Inventor.DiameterGeneralDimension
                            _DGD = CType(_ID, Inventor.DiameterGeneralDimension)
                            Try
                                mView = GetViewFromIntent(_DGD.Intent)
                            Catch ex As Exception

                            End Try
                        Case Inventor.ObjectTypeEnum.kRadialGeneralDimensionObject
                            Dim _DGD As Inventor.RadiusGeneralDimension
                            _DGD = CType(_ID, Inventor.RadiusGeneralDimension)
                            Try
                                mView = GetViewFromIntent(_DGD.Intent)
                            Catch ex As Exception

                            End Try
                        Case Inventor.ObjectTypeEnum.kHoleThreadNoteObject
                            Dim _HTN As Inventor.HoleThreadNote
                            _HTN = CType(_ID, Inventor.HoleThreadNote)
                            Try
                                mView = GetViewFromIntent(_HTN.Intent)
                            Catch ex As Exception

                            End Try
                        Case ObjectTypeEnum.kChamferNoteObject
                            Dim _CN As Inventor.ChamferNote
                            _CN = CType(_ID, Inventor.ChamferNote)
                            Try
                                mView = GetViewFromIntent(_CN.Intent)
                            Catch ex As Exception

                            End Try
                    End Select
                Case EnumObjectType.LeaderNote
                    Dim _LN As Inventor.LeaderNote = CType(mInventorObject, Inventor.LeaderNote)
                    ' Only the first leaf node is used; if it is not attached to geometry, the
                    ' view stays unset.
                    If Not _LN.Leader.AllLeafNodes.Item(1).AttachedEntity Is Nothing Then
                        mView = GetViewFromIntent(_LN.Leader.AllLeafNodes.Item(1).AttachedEntity)
                    End If
                Case EnumObjectType.ChamferNote
                    Dim _LN As Inventor.ChamferNote = CType(mInventorObject, Inventor.ChamferNote)
                    If Not _LN.Leader.AllLeafNodes.Item(1).AttachedEntity Is Nothing Then
                        mView = GetViewFromIntent(_LN.Leader.AllLeafNodes.Item(1).AttachedEntity)
                    End If
                Case EnumObjectType.FeatureControlFrameRow
                    Dim FrameRow As Inventor.FeatureControlFrameRow = CType(mInventorObject, Inventor.FeatureControlFrameRow)
                    Dim Frame As Inventor.FeatureControlFrame = FrameRow.Parent

                    mView = GetViewFromIntent(Frame.Leader.AllLeafNodes.Item(1).AttachedEntity)
                Case EnumObjectType.SurfaceTextureSymbol
                    Dim STS As Inventor.SurfaceTextureSymbol = mInventorObject
                    If Not STS.Leader.AllLeafNodes Is Nothing Then

                        ' The symbol's own position is passed as a fallback in case the intent has
                        ' no point on the sheet.
                        mView = GetViewFromIntent(STS.Leader.AllLeafNodes.Item(1).AttachedEntity, STS.Position)
                    End If

            End Select
        Catch ex As Exception
            'do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Lookup without a fallback point: returns Nothing when the intent has no point on the sheet.
    ''' </summary>
    Private Function GetViewFromIntent(Intent As Inventor.GeometryIntent) As DrawingView
        Return GetViewFromIntent(Intent, Nothing)
    End Function
    ''' <summary>
    ''' Resolves the intent to a sheet point, falling back to OptionalPoint, and returns the first
    ''' view on the active sheet of the application's active document whose box contains that point.
    ''' Views are searched in collection order, so where boxes overlap the earlier view wins.
    ''' Returns Nothing when there is no point or when no view contains it.
    ''' </summary>
    Private Function GetViewFromIntent(Intent As Inventor.GeometryIntent, OptionalPoint As Inventor.Point2d) As DrawingView
        Dim _IApp As Inventor.Application = InventorObject.Application
        Dim _DrawingDocument As Inventor.DrawingDocument
        _DrawingDocument = _IApp.ActiveDocument

        Dim _Point2d As Inventor.Point2d
        If Not Intent.PointOnSheet Is Nothing Then
            _Point2d = Intent.PointOnSheet
        Else
            _Point2d = OptionalPoint
        End If

        If _Point2d Is Nothing Then
            Return Nothing
        End If
        For Each _DrawingView As DrawingView In _DrawingDocument.ActiveSheet.DrawingViews
            If IsPointInView(_Point2d, _DrawingView, _IApp) Then
                Return _DrawingView
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the view's bounding box from its centre and size. Example: centre (10, 8), width 6
    ''' and height 4 give a box from (7, 6) to (13, 10).
    ''' </summary>
    Private Function IsPointInView(ByVal Point As Inventor.Point2d, ByVal View As DrawingView, ByVal Application As Inventor.Application) As Boolean
        Dim Box As Inventor.Box2d
        Dim minPoint(1) As Double
        Dim maxPoint(1) As Double

        Box = Application.TransientGeometry.CreateBox2d()

        minPoint(0) = View.Center.X - (View.Width * 0.5)
        minPoint(1) = View.Center.Y - (View.Height * 0.5)
        maxPoint(0) = View.Center.X + (View.Width * 0.5)
        maxPoint(1) = View.Center.Y + (View.Height * 0.5)

        Box.PutBoxData(minPoint, maxPoint)

        Return Box.Contains(Point)
    End Function

    ''' <summary>
    ''' Stores Number under TypeKey for this element. One attribute string can hold numbers for
    ''' several type keys: it is parsed into a list, the entry for TypeKey is updated or appended,
    ''' and the whole list is written back, so numbers for other type keys are preserved. The
    ''' in-memory value is set in every case, which also stops GetNumber from reading the attribute
    ''' afterwards.
    ''' </summary>
    Public Sub SetNumber(ByVal Number As Integer, ByVal TypeKey As String)
        If mObjectType <> EnumObjectType.Free Then
            Dim AttributeObject As Object = mInventorObject
            Dim AttributeKey As String = "NUMBER"

            ' Table cells store their number on the owning Inventor table, with column and row in
            ' the key; column 2, row 5 gives NUMBER_2.5. Feature control frame rows store it on
            ' the parent frame, with a suffix from CommonExtensions.NumberSuffix for the row.
            If mObjectType = EnumObjectType.TableCell Then
                Dim _Cell As TableCell = CType(mInventorObject, TableCell)
                AttributeObject = _Cell.Table.InventorTable
                AttributeKey = "NUMBER" & "_" & _Cell.ColumnIndex & "." & _Cell.RowIndex
            ElseIf mObjectType = EnumObjectType.FeatureControlFrameRow Then
                Dim _FCR As FeatureControlFrameRow = CType(mInventorObject, FeatureControlFrameRow)
                AttributeObject = _FCR.Parent
                AttributeKey = "NUMBER" & CommonExtensions.NumberSuffix(_FCR)
            End If

            Dim _NumberString As String
            ' An attribute stored as an integer is read as text, deleted and recreated through
            ' SetStringValue, so the value is held as a string before it is parsed.
            If AttributeHelper.IsType(AttributeKey, AttributeObject, ValueTypeEnum.kIntegerType) Then
                _NumberString = AttributeHelper.GetStringValue(AttributeKey, AttributeObject)
                AttributeHelper.DeleteAttribute(AttributeObject, AttributeKey)
                AttributeHelper.SetStringValue(AttributeKey, _NumberString, AttributeObject)
            Else
                _NumberString = AttributeHelper.GetStringValue(AttributeKey, AttributeObject)
            End If
            Dim _ObjectNumberInfoList As List(Of ObjectNumberInfo) = ObjectNumberInfo.GetNumbers(_NumberString)
            Dim _ObjectNumberInfo = (From _ObjNumberInfo As ObjectNumberInfo In _ObjectNumberInfoList
                                     Where _ObjNumberInfo.TypeKey = TypeKey).FirstOrDefault
            If _ObjectNumberInfo Is Nothing Then
                _ObjectNumberInfoList.Add(New ObjectNumberInfo(TypeKey, Number))
            Else
                _ObjectNumberInfo.Number = Number
            End If
            AttributeHelper.SetStringValue(AttributeKey, ObjectNumberInfo.GetString(_ObjectNumberInfoList), AttributeObject)
        End If
        mNumber = Number
    End Sub
    ''' <summary>
    ''' Returns the cached number and reads the attribute only while mNumber is still -2. It returns
    ''' -2 when the attribute has no entry for TypeKey, and the next call then reads the attribute
    ''' again. Once a number has been found, later calls ignore TypeKey and return the cached value.
    ''' </summary>
    Public Function GetNumber(ByVal TypeKey As String) As Integer
        If mNumber = -2 And mObjectType <> EnumObjectType.Free Then
            Dim AttributeObject As Object = mInventorObject
            Dim AttributeKey As String = "NUMBER"

            If mObjectType = EnumObjectType.TableCell Then
                Dim _Cell As TableCell = CType(mInventorObject, TableCell)
                AttributeObject = _Cell.Table.InventorTable
                AttributeKey = "NUMBER" & "_" & _Cell.ColumnIndex & "." & _Cell.RowIndex
            ElseIf mObjectType = EnumObjectType.FeatureControlFrameRow Then
                Dim _FCR As FeatureControlFrameRow = CType(mInventorObject, FeatureControlFrameRow)
                AttributeObject = _FCR.Parent
                AttributeKey = "NUMBER" & CommonExtensions.NumberSuffix(_FCR)
            End If

            Dim _NumberString As String

            If AttributeHelper.IsType(AttributeKey, AttributeObject, ValueTypeEnum.kIntegerType) Then
                _NumberString = AttributeHelper.GetStringValue(AttributeKey, AttributeObject)
                AttributeHelper.DeleteAttribute(AttributeObject, AttributeKey)
                AttributeHelper.SetStringValue(AttributeKey, _NumberString, AttributeObject)
            Else
                _NumberString = AttributeHelper.GetStringValue(AttributeKey, AttributeObject)
            End If
            Dim _ObjectNumberInfoList As List(Of ObjectNumberInfo) = ObjectNumberInfo.GetNumbers(_NumberString)
            Dim _ObjectNumberInfo = (From _ObjNumberInfo As ObjectNumberInfo In _ObjectNumberInfoList
                                     Where _ObjNumberInfo.TypeKey = TypeKey).FirstOrDefault
            If Not _ObjectNumberInfo Is Nothing Then
                mNumber = _ObjectNumberInfo.Number
            End If

            ' The attribute is written back even on a read, so the integer-to-string step and the
            ' format produced by GetString are applied to stored data as a side effect.
            AttributeHelper.SetStringValue(AttributeKey, ObjectNumberInfo.GetString(_ObjectNumberInfoList), AttributeObject)

        End If
        Return mNumber
    End Function

    Public ReadOnly Property Position As DrawingPoint
        Get
            Return mPosition
        End Get
    End Property

    Public ReadOnly Property LeaderPoint As DrawingPoint
        Get
            Return mLeaderPoint
        End Get
    End Property

    ''' <summary>
    ''' Nothing for the placeholder element. GetViewFromIntent also reaches the Inventor application
    ''' through this object.
    ''' </summary>
    Public ReadOnly Property InventorObject As Object
        Get
            Return mInventorObject
        End Get
    End Property

    Public Property Value As String

    ''' <summary>
    ''' Nothing when no view could be resolved. Sketches, sketched symbols, plain drawing notes and
    ''' table cells never get one, because InitView has no case for them.
    ''' </summary>
    Public ReadOnly Property View As DrawingView
        Get
            Return mView
        End Get
    End Property
    Public ReadOnly Property DefaultDimensionClass As EnumDimensionClass
        Get
            Return mDefaultDimensionClass
        End Get
    End Property
    ''' <summary>
    ''' Feature control frame rows always report 0. Every other element, the placeholder included,
    ''' derives its angle from LeaderPoint and Position, passed in that order to
    ''' CalculateStampAngle.
    ''' </summary>
    Public ReadOnly Property InitalAngle As Integer
        Get
            If Me.ElementType = EnumObjectType.FeatureControlFrameRow Then
                'just a dummy entry for each row
                Return 0
            Else
                Return modHelperFunctions.CalculateStampAngle(Me.LeaderPoint.ToPoint2D, Me.Position.ToPoint2D)
            End If
        End Get
    End Property
End Class
