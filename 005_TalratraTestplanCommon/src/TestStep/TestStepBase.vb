' Turns a test step into rows of strings for export and holds the data that every step shares:
' number, name, text, stamp placement, page, a multi-value count and a list of typed property
' values. ToDataArray keeps the mappings that belong to this step's type and have a target column,
' and groups them by type info. It then calls NewDataArray once per group on each pass and numbers
' the rows as it goes. NewDataArray fills each mapped cell from one of three sources: a typed
' property value, a value read by reflection from the step itself, or a formula evaluated by
' CalculationSolver. The concrete subclass supplies Copy, Update and TestStepType, and the
' protected Copy overload moves the base state into another instance.
Imports Talratra.Testplan.Common.Calculations
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Properties
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.TestStep

    Public MustInherit Class TestStepBase

        ''' <summary>
        ''' Returns a new instance of the concrete step; the protected Copy(target) overload below
        ''' fills in the state that this base class owns.
        ''' </summary>
        Public MustOverride Function Copy() As TestStepBase

        Public MustOverride Sub Update(sourceTestStep As TestStepBase)

        ''' <summary>
        ''' Each ExportValue attribute carries an identifier, further strings and a placeholder
        ''' token (here {dc}); DimensionClass is also routed through DimensionClassTranslator and
        ''' starts as Undefined.
        ''' </summary>
        <ExportValue("{F010FDE0-A1AE-4990-8CA8-741C2B8CCDD5}", "", "ExportValue_DimensionClass", "{dc}", GetType(DimensionClassTranslator))>
        Public Property DimensionClass As EnumDimensionClass = EnumDimensionClass.Undefined
        ''' <summary>
        ''' Number also fills both ID columns built in NewDataArray, for example 7 and 7.2.
        ''' </summary>
        <ExportValue("{49860778-5931-4C48-84A4-FE13882E3152}", "", "ExportValue_Number", "{no}", True)>
        Public Property Number As Integer
        Public MustOverride ReadOnly Property TestStepType As EnumTestStepType
        ''' <summary>
        ''' Sets how many rows each mapped type group yields: ToDataArray multiplies it by the group
        ''' count, so the default of 1 gives one row per group.
        ''' </summary>
        <TestStepValue("{1697E0E6-820F-4553-9B58-281AC5C651FF}", "TestStepValue_MultiValue")>
        Public Property MultiValue As Integer = 1
        <ExportValue("{74A8DD7E-0115-4CB6-8A5E-27726073925D}", "", "ExportValue_Name", "{na}")>
        Public Property Name As String
        <ExportValue("{C9438B33-115D-41FE-ABEE-9111CEA1CDD8}", "", "ExportValue_Text", "{tx}")>
        Public Property Text As String
        ''' <summary>
        ''' The position is exported as two separate values, its X and Y parts, and both pass
        ''' through PositionTranslator.
        ''' </summary>
        <ExportValueComplex("{22869A5C-4837-45AF-B617-B6ED09852E76}", "", "ExportValue_StampPositionX", "X", "{x}", GetType(PositionTranslator))>
        <ExportValueComplex("{E0013D37-EA76-424F-BCC1-8FA7282ABC45}", "", "ExportValue_StampPositionY", "Y", "{y}", GetType(PositionTranslator))>
        Public Property StampPosition As PointD = New PointD(0, 0)
        <ExportValue("{F7FC7D45-A8A5-40A8-91D3-1A084A3877B7}", "", "ExportValue_StampAngle", "{ag}")>
        Public Property StampAngle As Integer
        ''' <summary>
        ''' Carries no export attribute, so only Copy moves it; no cell is filled from it here.
        ''' </summary>
        Public Property OverwriteStampAngle As Boolean = False
        <ExportValue("{A33E1182-327C-4B5F-B2DE-E015BED5FF88}", "", "ExportValue_Page", "{pg}")>
        Public Property Page As Integer = 1
        ''' <summary>
        ''' The list reference is fixed but its items are not; NewDataArray finds an entry by
        ''' reference equality of its Definition, so an entry must hold the same definition object
        ''' that the mapping uses.
        ''' </summary>
        Public ReadOnly Property PropertyValues As New List(Of TestStepProperty)()

        Protected Sub Copy(targetTestStep As TestStepBase)
            targetTestStep.DimensionClass = DimensionClass
            targetTestStep.Number = Number
            targetTestStep.Text = Text
            targetTestStep.MultiValue = MultiValue
            targetTestStep.Name = Name
            ' A fresh PointD is built from the coordinates, so the target never receives the
            ' source's own position instance.
            targetTestStep.StampPosition = New PointD(StampPosition.X, StampPosition.Y)
            targetTestStep.StampAngle = StampAngle
            targetTestStep.OverwriteStampAngle = OverwriteStampAngle
            targetTestStep.Page = Page

            ' Each property is cloned through its own Copy and appended; entries already in the
            ' target's list stay, so the target should start with an empty list.
            PropertyValues.ForEach(Sub(p) targetTestStep.PropertyValues.Add(p.Copy()))
        End Sub

        ''' <summary>
        ''' Builds the export rows for this step, one row per mapped type group per pass. Example:
        ''' MultiValue 2 with one group gives a valueCount of 2 and two rows with IDs 7.1 and 7.2. A
        ''' step with no matching mappings returns an empty list.
        ''' </summary>
        Public Function ToDataArray(Mappings As List(Of MappingInfo), ColumnCount As Integer, AddIDColumns As Boolean, ToleranceClass As ClassInfo) As List(Of String())
            Dim dataArrays As New List(Of String())

            Dim tsMappings As New List(Of MappingInfo)

            ' Only mappings for this step's type that have a target column count; mappings without
            ' a Column could never be written to a cell.
            If Mappings.LongCount(Function(m) m.Value.TypeInfo.TestStepType = TestStepType AndAlso m.Column IsNot Nothing) > 0 Then
                tsMappings.AddRange(Mappings.Where(Function(m) m.Value.TypeInfo.TestStepType = TestStepType AndAlso Not m.Column Is Nothing))
            End If

            ' The number of distinct type infos; each one becomes its own row per pass.
            Dim cnt = tsMappings.GroupBy(Function(m) m.Value.TypeInfo).Count

            ' The expected row total. It shrinks whenever a group is skipped or yields an
            ' all-empty row, so the loop below stops once every producible row exists.
            Dim valueCount = MultiValue * cnt
            Dim count As Integer = 1
            ' Decides whether the second ID column gets a ".n" suffix; it is true whenever more
            ' than one row can appear, even with MultiValue 1 and two groups.
            Dim isMultiValue = MultiValue > 1 Or cnt > 1

            ' Do...Loop While runs the body once before testing, which is harmless when cnt is 0:
            ' nothing is added and 1 > 0 ends it. Each pass with groups either raises count or
            ' lowers valueCount, so the gap between them shrinks until the loop stops.
            Do
                Try
                    For Each tsMappingsGrp In tsMappings.GroupBy(Function(m) m.Value.TypeInfo)
                        Dim skip As Boolean = False
                        If cnt > 0 Then
                            Dim m = tsMappingsGrp.FirstOrDefault

                            ' Only the first mapping of the group is inspected. If it exports a
                            ' step property that is currently Nothing, the whole group is dropped
                            ' and one fewer row is expected.
                            If m.Value.ValueType = EnumExportValueType.Property AndAlso m.Value.TypeInfo.ExportProperty IsNot Nothing Then
                                If m.Value.TypeInfo.ExportProperty.GetValue(Me, Nothing) Is Nothing Then
                                    valueCount -= 1
                                    skip = True
                                Else
                                    If m.Value.TypeInfo.ExportProperty.PropertyType Is GetType(NominalValue) Then
                                        Dim nominal As NominalValue = m.Value.TypeInfo.ExportProperty.GetValue(Me, Nothing)

                                        ' A NominalValue without a value, or with a value of 0 or
                                        ' less, is treated as absent. Example: Value = -1 gives
                                        ' True, so the group is skipped.
                                        If If(nominal Is Nothing, False, If(nominal.Value.HasValue, nominal.Value <= 0, True)) Then
                                            valueCount -= 1
                                            skip = True
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        If skip = False Then
                            ' count acts as a running row number across groups, not a per-group
                            ' index. With two groups and MultiValue 1, group A gets 7.1 and group
                            ' B gets 7.2.
                            Dim dataArray = NewDataArray(count, isMultiValue, tsMappingsGrp.ToList, ColumnCount, AddIDColumns, ToleranceClass)
                            Dim testValues = dataArray.ToList

                            ' NewDataArray leaves unmapped or valueless cells as Nothing, so a row
                            ' with no non-empty cell is dropped and its slot is taken off
                            ' valueCount.
                            If testValues.LongCount(Function(v) Not String.IsNullOrEmpty(v)) > 0 Then
                                dataArrays.Add(dataArray)
                                count += 1
                            Else
                                valueCount -= 1
                            End If
                        End If
                    Next
                Catch ex As Exception
                    ' A failing group ends the loop, so the rows built so far are kept.
                    Exit Do
                End Try
            Loop While count <= valueCount
            Return dataArrays
        End Function

        ''' <summary>
        ''' Builds one row: optional ID columns, then one cell per mapping at its column position.
        ''' Cells that receive no value stay Nothing.
        ''' </summary>
        Protected Function NewDataArray(CurrentMultiValue As Integer, IsMultiValue As Boolean, Mappings As List(Of MappingInfo), ColumnCount As Integer, AddIDColumns As Boolean, ToleranceClass As ClassInfo) As String()
            Dim dataArray() As String

            Dim offset As Integer = 0
            If AddIDColumns Then
                ' ReDim takes the upper bound, so this gives ColumnCount + 2 cells. Example:
                ' ColumnCount 3 gives indices 0 to 4, and the offset of 2 sends column position 0
                ' to index 2.
                ReDim dataArray(ColumnCount + 1)
                dataArray(0) = Number.ToString
                If IsMultiValue Then
                    ' Example: Number 7, row 2 of a multi-value export gives "7.2"; otherwise both
                    ' ID cells hold "7".
                    dataArray(1) = String.Concat(Number.ToString, ".", CurrentMultiValue.ToString)
                Else
                    dataArray(1) = Number.ToString
                End If
                offset = 2
            Else
                ' Without ID columns the row has exactly ColumnCount cells and positions map
                ' directly.
                ReDim dataArray(ColumnCount - 1)
            End If
            For Each m In Mappings
                Dim refValue As Object = Nothing
                Dim childName As String = ""
                Dim value As Object = Nothing

                ' Defensive repeat of the caller's filter, since this method can also be called on
                ' its own.
                If m.Column Is Nothing Then Continue For

                Select Case m.Value.ValueType
                    Case EnumExportValueType.Property
                        Dim ep As ExportValueProperty = m.Value
                        ' The match uses Is, so only the same definition instance counts, not an
                        ' equal one. A missing property leaves the cell empty.
                        Dim prop = PropertyValues.FirstOrDefault(Function(p) p.Definition Is ep.PropertyDefinition)

                        If prop Is Nothing Then Continue For

                        Select Case ep.PropertyDefinition.PropertyType
                            Case EnumPropertyType.Check
                                If prop.ValueBoolean.HasValue Then
                                    ' Booleans are exported as "1" or "0".
                                    value = IIf(prop.ValueBoolean.Value, "1", "0")
                                End If
                            Case EnumPropertyType.Float
                                If prop.ValueDouble.HasValue Then
                                    ' Uses the default ToString of the double, so the decimal
                                    ' separator follows the current culture.
                                    value = prop.ValueDouble.ToString
                                End If
                            Case EnumPropertyType.Integer
                                If prop.ValueInteger.HasValue Then
                                    value = prop.ValueInteger.ToString
                                End If
                            Case EnumPropertyType.List
                                If prop.ValueList IsNot Nothing AndAlso Not prop.ValueList.IsUndefinedValue Then
                                    ' A list value is exported by its display name; an undefined
                                    ' list entry leaves the cell empty.
                                    value = prop.ValueList.DisplayName
                                End If
                            Case EnumPropertyType.Text
                                If Not String.IsNullOrEmpty(prop.ValueText) Then
                                    value = prop.ValueText
                                End If
                        End Select

                    Case EnumExportValueType.TestStep
                        Dim ee As ExportValueTestStep = m.Value

                        ' Reads the mapped property from this step by reflection; ChildProperty
                        ' and NextChildProperty can then walk up to two levels into the result.
                        value = ee.ValueProperty.GetValue(Me, Nothing)
                        If value IsNot Nothing AndAlso ee.ChildProperty IsNot Nothing Then
                            childName = ee.ChildProperty.Name
                            refValue = ee.ChildProperty.GetValue(value, Nothing)
                        End If

                        ' The second level is read only when the first one produced a value;
                        ' childName always ends up naming the deepest property that was read.
                        If refValue IsNot Nothing AndAlso ee.NextChildProperty IsNot Nothing Then
                            childName = ee.NextChildProperty.Name
                            refValue = ee.NextChildProperty.GetValue(refValue, Nothing)
                        End If
                        ' Number-like values get the same ".n" suffix as the ID column, so they
                        ' stay unique across multi-value rows.
                        If ee.IsNumber Then
                            If IsMultiValue Then
                                value = String.Concat(value.ToString, ".", CurrentMultiValue.ToString)
                            Else
                                value = value.ToString
                            End If
                        End If

                        ' A translator receives the top-level value and the child name rather than
                        ' the resolved child; without one, the resolved child value replaces the
                        ' top-level value.
                        If ee.Translator IsNot Nothing Then
                            value = ee.Translator.Translate(Me, value, childName, ToleranceClass, ee.TypeInfo)
                        Else
                            If value IsNot Nothing AndAlso ee.ChildProperty IsNot Nothing Then
                                value = refValue
                            End If
                        End If

                    Case EnumExportValueType.Calculation
                        Dim ec As ExportValueCalculation = m.Value
                        ' Each parameter name in the formula is resolved to a TestValue built from
                        ' this step, and the formula is then evaluated over that list.
                        Dim params As List(Of String) = CalculationSolver.GetParametersFromFormula(ec.Calculation.Formula)
                        Dim tvList As List(Of TestValue) = New List(Of TestValue)()
                        For Each v In params
                            ' A parameter that appears more than once, compared without regard to
                            ' case, is resolved only once.
                            If Not tvList.LongCount(Function(els) String.Equals(els.ExportValue.CalculationShortName, v, StringComparison.OrdinalIgnoreCase)) > 0L Then
                                Dim refObject As Object = Nothing
                                ' The parameter is looked up among the export values of the same
                                ' type info by its short calculation name.
                                Dim expValue As ExportValueBase = ec.TypeInfo.Values.FirstOrDefault(Function(ele) String.Equals(v, ele.CalculationShortName, StringComparison.OrdinalIgnoreCase))
                                Dim tv As TestValue = New TestValue(expValue)
                                Select Case expValue.ValueType
                                    Case EnumExportValueType.TestStep
                                        Dim ev As ExportValueTestStep = expValue
                                        refObject = ev.ValueProperty.GetValue(Me, Nothing)
                                        If refObject IsNot Nothing AndAlso ev.ChildProperty IsNot Nothing Then
                                            childName = ev.ChildProperty.Name
                                            refValue = ev.ChildProperty.GetValue(refObject, Nothing)
                                        End If

                                        If refValue IsNot Nothing AndAlso ev.NextChildProperty IsNot Nothing Then
                                            childName = ev.NextChildProperty.Name
                                            refValue = ev.NextChildProperty.GetValue(refValue, Nothing)
                                        End If
                                        If ev.IsNumber Then
                                            If IsMultiValue Then
                                                refObject = String.Concat(refObject.ToString, ".", CurrentMultiValue.ToString)
                                            Else
                                                refObject = refObject.ToString
                                            End If
                                        End If

                                        If ev.Translator IsNot Nothing Then
                                            ' TranslateNative is used instead of Translate here,
                                            ' so the result keeps a native type that the checks
                                            ' below can place in a typed slot.
                                            refObject = ev.Translator.TranslateNative(Me, refObject, childName, ToleranceClass, ev.TypeInfo)
                                        Else
                                            If refObject IsNot Nothing AndAlso ev.ChildProperty IsNot Nothing Then
                                                refObject = refValue
                                            End If
                                        End If

                                        ' Only Double, Integer, String and enum results are kept;
                                        ' a value of any other type leaves the TestValue empty.
                                        If refObject IsNot Nothing Then
                                            If refObject.[GetType]() Is GetType(Double) Then
                                                tv.ValueDouble = CDbl(refObject)
                                            End If

                                            If refObject.[GetType]() Is GetType(Integer) Then
                                                tv.ValueInteger = CInt(refObject)
                                            End If

                                            If refObject.[GetType]() Is GetType(String) Then
                                                tv.ValueText = CStr(refObject)
                                            End If

                                            If refObject.GetType().IsEnum Then
                                                Dim lValues = EnumTypeInfoHelper.GetValuesByType(refObject.[GetType]())
                                                ' An enum value is matched to a list entry by
                                                ' comparing its integer value with each entry's Id.
                                                tv.ValueList = lValues.FirstOrDefault(Function(e) e.Id = CType(refObject, Integer))
                                            End If
                                        End If


                                    Case EnumExportValueType.Property
                                        Dim ep As ExportValueProperty = expValue
                                        Dim prop = PropertyValues.FirstOrDefault(Function(p) p.Definition Is ep.PropertyDefinition)

                                        ' Continue For moves on to the next formula parameter, so
                                        ' a step without this property adds no TestValue for it.
                                        If prop Is Nothing Then Continue For

                                        Select Case ep.PropertyDefinition.PropertyType
                                            Case EnumPropertyType.Check
                                                If prop.ValueBoolean.HasValue Then
                                                    tv.ValueBoolean = prop.ValueBoolean.Value
                                                End If
                                            Case EnumPropertyType.Float
                                                If prop.ValueDouble.HasValue Then
                                                    tv.ValueDouble = prop.ValueDouble.Value
                                                End If
                                            Case EnumPropertyType.Integer
                                                If prop.ValueInteger.HasValue Then
                                                    tv.ValueInteger = prop.ValueInteger.Value
                                                End If
                                            Case EnumPropertyType.List
                                                If prop.ValueList IsNot Nothing AndAlso Not prop.ValueList.IsUndefinedValue Then
                                                    tv.ValueList = prop.ValueList
                                                End If
                                            Case EnumPropertyType.Text
                                                If Not String.IsNullOrEmpty(prop.ValueText) Then
                                                    tv.ValueText = prop.ValueText
                                                End If
                                        End Select
                                End Select
                                tvList.Add(tv)
                            End If
                        Next
                        ' The evaluated result is stored as its string form.
                        value = CalculationSolver.CreateExpression(ec.Calculation.Formula, tvList).Evaluate().ToString()
                End Select

                ' Cells stay Nothing when no value was produced, which ToDataArray counts as
                ' empty.
                If value IsNot Nothing Then
                    dataArray(m.Column.Position + offset) = value.ToString
                End If
            Next

            Return dataArray
        End Function

    End Class

End Namespace
