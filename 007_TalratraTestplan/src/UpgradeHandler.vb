' Rebuilds the project's test steps from the numbering attributes stored in the active drawing.
' RunUpgrade saves a copy of the drawing to the temp folder and refreshes the stamp cache. It then
' runs one pass per testplan type over each sheet: dimensions, notes, feature control frames,
' surface texture symbols, other sketched symbols, table cells and VDA text stamps. For each
' object whose number attribute holds an entry for that type, the matching stamp supplies the
' name, class, multi-value and sub number of a new test step. Entries whose stamp is gone are
' removed from the attribute. The active type is switched for each pass and restored at the end.
Imports System.Windows.Forms
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.TestStep
Imports Talratra.Testplan.Common.TestplanTypes

Public Class UpgradeHandler

	Private mAddInApplication As AddInApplication
	Private mInventorApplication As Inventor.Application
	Private mStampHandler As StampHandler

	Public Sub New(ByVal AddInApplication As AddInApplication)
		mAddInApplication = AddInApplication
		mInventorApplication = mAddInApplication.InventorApplication
		mStampHandler = mAddInApplication.StampHandler
	End Sub

	Public Sub RunUpgrade()
		' With no active document there is nothing to upgrade; non-drawing documents also fall
		' through without a message.
		If mInventorApplication.ActiveDocument Is Nothing Then
			Exit Sub
		End If

		If mInventorApplication.ActiveDocument.DocumentType = Inventor.DocumentTypeEnum.kDrawingDocumentObject Then

			Dim DrawingDoc As Inventor.DrawingDocument = CType(mInventorApplication.ActiveDocument, Inventor.DrawingDocument)

			'Tricky way to solve the Bug "Can't rename sub symbol". Inventor doesn't rename the internal subsymbols if the symbol resides
			'in the Content-Center folder.
			Dim TmpDocument As String = System.IO.Path.GetFileName(DrawingDoc.FullFileName)
			' Only the file name is kept, so the copy goes to the temp folder under the drawing's
			' own name.
			TmpDocument = System.IO.Path.Combine(System.IO.Path.GetTempPath, TmpDocument)

			' The extension check ignores case. IDW files are saved as a copy (second argument
			' True); every other drawing is written as an Inventor DWG.
			If System.IO.Path.GetExtension(DrawingDoc.FullFileName).ToUpperInvariant = ".IDW" Then
				DrawingDoc.SaveAs(TmpDocument, True)
			Else
				DrawingDoc.SaveAsInventorDWG(TmpDocument, True)
			End If

			'Ein Stempelname darf erst NACH dem SaveAs geändert werden, da sich ansonsten der Dateiname ändert und alle Referenzen (laut Inventor nach dem neuen Namen) im Dokument fehlen.

			mStampHandler.UpdateStampCache()

			' Reset for every type, so the sheet number is a 1-based index that is reused as the
			' test step's page.
			Dim SheetNumber As Integer = 0

			' Kept so the user's active type can be restored after all passes.
			Dim SelectedTestplanType As TestplanType = TestplanTypeHandler.Instance.ActiveType
			For Each TestplanType As TestplanType In TestplanTypeHandler.Instance.GetAll
				TestplanTypeHandler.Instance.ActiveType = TestplanType
				SheetNumber = 0

				For Each Sheet As Inventor.Sheet In DrawingDoc.Sheets
					SheetNumber += 1
					' A per-sheet copy that the lookup lambda and each step on this sheet use.
					Dim iSheet As Integer = SheetNumber

					For Each obj As Inventor.DrawingDimension In Sheet.DrawingDimensions
						CreateTestStep(TestplanType, obj, iSheet)
					Next

					For Each obj As Inventor.HoleThreadNote In Sheet.DrawingNotes.HoleThreadNotes
						CreateTestStep(TestplanType, obj, iSheet)
					Next

					For Each obj As Inventor.DrawingNote In Sheet.DrawingNotes
						CreateTestStep(TestplanType, obj, iSheet)
					Next

					For Each obj As Inventor.FeatureControlFrame In Sheet.FeatureControlFrames
						CreateTestStep(TestplanType, obj, iSheet)
					Next

					For Each obj As Inventor.SurfaceTextureSymbol In Sheet.SurfaceTextureSymbols
						CreateTestStep(TestplanType, obj, iSheet)
					Next

					For Each obj As Inventor.SketchedSymbol In Sheet.SketchedSymbols
						' Sketched symbols named VDA_Stamp_ are text stamps and are handled by the
						' later loop.
						If Not obj.Name.StartsWith("VDA_Stamp_") Then
							CreateTestStep(TestplanType, obj, iSheet)
						End If
					Next

					'Create TestSteps for tables
					Dim CustomTables As Inventor.CustomTables = Sheet.CustomTables
					For Each table As Inventor.CustomTable In CustomTables
						Dim RtTable As Table = New Table(table)
						For Each RtTableCell As TableCell In RtTable.Cells
							' The key is built from the column and row; column 2, row 3 gives
							' "NUMBER_2.3", and the table object stores each cell's numbers under
							' such a name.
							Dim key As String = "NUMBER_" & RtTableCell.ColumnIndex & "." & RtTableCell.RowIndex
							Dim NumberInfo As ObjectNumberInfo = GetNumber(table, TestplanType.Key, key)

							If NumberInfo IsNot Nothing Then
								Dim Stamp As Inventor.SketchedSymbol = mStampHandler.GetStamp(NumberInfo)
								If Stamp IsNot Nothing Then
									CreateTestStep(TestplanType, RtTableCell, iSheet, NumberInfo)
								Else
									' Without a stamp, only this type's entry is removed from
									' the cell's attribute.
									DeleteNumber(table, TestplanType.Key, key, NumberInfo.Number)
								End If
							End If
						Next
					Next

					'Create TestSteps for text
					For Each obj As Inventor.SketchedSymbol In Sheet.SketchedSymbols
						If obj.Name.StartsWith("VDA_Stamp_") Then
							' Only stamps tagged with this pass's type key are processed, so each
							' text stamp is considered in one pass only.
							Dim type As String = AttributeHelper.GetStringValue("TESTPLANTYPE", obj)
							If TestplanType.Key = type Then
								Dim Number As Integer = AttributeHelper.GetIntValue("NUMBER", obj)

								' Skips the stamp when the project already has a step with this
								' number on this sheet, whatever that step's type.
								If mAddInApplication.ProjectHandler.GetProject.TestSteps.FirstOrDefault(Function(t) t.Number = Number AndAlso t.Page = iSheet) Is Nothing Then
									Dim Name As String = AttributeHelper.GetStringValue("NAME", obj)
									Dim DimensionClass As EnumDimensionClass = GetDimensionClass(AttributeHelper.GetStringValue("DIMENSIONCLASS", obj))
									Dim Value As String = AttributeHelper.GetStringValue("VALUE", obj)
									' Values below 1 are raised to 1, so 0 becomes 1.
									Dim MultiValue As Integer = Math.Max(AttributeHelper.GetIntValue("MULTIVALUE", obj), 1)
									' Declared without a value, so it holds 0 when passed.
									Dim SubNumber As Integer
									' Text steps get an empty drawing element and the stamp's own
									' position; the cast throws unless a Text step comes back as
									' TestStepText.
									Dim TestStepText As TestStepText = CType(mAddInApplication.ProjectHandler.CreateTestStep(New DrawingElement(), Number, MultiValue, SubNumber, obj.Position, Name, iSheet, EnumTestStepType.Text), TestStepText)
									TestStepText.DimensionClass = DimensionClass
									TestStepText.Text = Value
									mAddInApplication.ProjectHandler.AddTestStep(TestStepText)
								End If
							End If
						End If
					Next
				Next
			Next
			TestplanTypeHandler.Instance.ActiveType = SelectedTestplanType
			mAddInApplication.DoFileUpgraded()
			' The resource text uses the literal "{\n}" as a line-break marker.
			MessageBox.Show(My.Resources.Msg_UpgradeSuccess.Replace("{\n}", Environment.NewLine), My.Resources.Msg_TitleInfo, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub

	Private Sub CreateTestStep(ByVal TestplanType As TestplanType, ByVal InventorObject As Object, ByVal Sheet As Integer)
		' Used for objects that carry their own NUMBER attribute; the number info is read inside.
		CreateTestStep(TestplanType, InventorObject, Sheet, Nothing)
	End Sub

	Private Sub CreateTestStep(ByVal TestplanType As TestplanType, ByVal InventorObject As Object, ByVal Sheet As Integer, ByVal NumberInfo As ObjectNumberInfo)
		' Table cells pass number info already read from the table; other objects have theirs read
		' here, only when none was passed.
		Dim ni As ObjectNumberInfo = If(NumberInfo, GetNumber(InventorObject, TestplanType.Key))
		If ni IsNot Nothing Then
			Dim Stamp As Inventor.SketchedSymbol = mStampHandler.GetStamp(ni)
			If Stamp IsNot Nothing Then
				Dim Name As String = AttributeHelper.GetStringValue("NAME", Stamp)
				Dim DimensionClass As EnumDimensionClass = GetDimensionClass(AttributeHelper.GetStringValue("DIMENSIONCLASS", Stamp))
				Dim MultiValue As Integer = Math.Max(AttributeHelper.GetIntValue("MULTIVALUE", Stamp), 1)

				' Every occurrence of the prefix is removed and the rest is parsed, so a name of
				' the prefix followed by 12 gives 12; CInt throws on non-numeric text.
				Dim SubNumber As Integer = CInt(Stamp.Name.Replace(TestplanTypeHandler.Instance.StampNamePrefix, ""))

				Dim TestStep As TestStepBase = mAddInApplication.ProjectHandler.CreateTestStep(New DrawingElement(InventorObject), ni.Number, MultiValue, SubNumber, Stamp.Position, Name, Sheet, EnumTestStepType.Undefined)
				TestStep.DimensionClass = DimensionClass
				mAddInApplication.ProjectHandler.AddTestStep(TestStep)
			Else
				' The stamp no longer exists, so this type's stale number entry is dropped from
				' the object.
				DeleteNumber(InventorObject, TestplanType.Key, ni.Number)
			End If
		End If
	End Sub

	Private Function GetDimensionClass(ByVal Name As String) As EnumDimensionClass
		' Missing or empty classes map to Undefined without a lookup.
		If String.IsNullOrEmpty(Name) Then
			Return EnumDimensionClass.Undefined
		End If
		Return DimensionClassInfo.GetDimensionClassByInternalName(Name).Type
	End Function

	Private Sub DeleteNumber(ByVal InventorObject As Object, ByVal TypeKey As String, ByVal Number As Integer)
		DeleteNumber(InventorObject, TypeKey, "NUMBER", Number)
	End Sub

	Private Sub DeleteNumber(ByVal InventorObject As Object, ByVal TypeKey As String, AttributeName As String, ByVal Number As Integer)
		' Parses the attribute into a list of type-key and number entries.
		Dim Numbers As List(Of ObjectNumberInfo) = ObjectNumberInfo.GetNumbers(AttributeHelper.GetStringValue(AttributeName, InventorObject))

		' Only the first entry matching both the number and the type is removed; entries of other
		' types stay.
		Dim Value As ObjectNumberInfo = Numbers.Where(Function(n) n.Number = Number AndAlso n.TypeKey = TypeKey).FirstOrDefault
		If Value IsNot Nothing Then
			Numbers.Remove(Value)
		End If

		' The attribute is deleted and then rewritten. If no entries remain it stays deleted, so
		' an object with a single entry loses the attribute entirely.
		AttributeHelper.DeleteAttribute(InventorObject, AttributeName)
		If Numbers.Count > 0 Then
			AttributeHelper.SetStringValue(AttributeName, ObjectNumberInfo.GetString(Numbers), InventorObject)
		End If
	End Sub

	Private Function GetNumber(ByVal InventorObject As Object, ByVal TypeKey As String) As ObjectNumberInfo
		Return GetNumber(InventorObject, TypeKey, "NUMBER")
	End Function

	''' <summary>
	''' Returns the first entry with the given type key in the named attribute, or Nothing if there
	''' is none.
	''' </summary>
	Private Function GetNumber(ByVal InventorObject As Object, ByVal TypeKey As String, ByVal AttributeName As String) As ObjectNumberInfo
		Return ObjectNumberInfo.GetNumbers(AttributeHelper.GetStringValue(AttributeName, InventorObject)).Where(Function(n) n.TypeKey = TypeKey).FirstOrDefault
	End Function

End Class
