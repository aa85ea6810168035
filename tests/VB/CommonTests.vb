Imports System.IO
Imports Talratra.Standards
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Project
Imports Talratra.Testplan.Common.TestStep
Imports Talratra.Testplan.Common.Units

''' <summary>
''' The settings handlers of Talratra.Testplan.Common (VB), as the add-in hands them to the export
''' and the options, over a settings folder of their own seeded from the defaults beside the
''' library.
''' </summary>
Public Class CommonSettings
    Implements ISettingsHandler

    ''' <summary>
    ''' Each instance gets its own folder under the temp path, named by a fresh GUID in "N" format,
    ''' so settings written by one test cannot seed the next; the constructor creates it before any
    ''' handler is built on it.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "TalratraCommonTests", Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The folder of the assembly that holds Project; the property and tolerance handlers take it
    ''' as their installation path and read their shipped defaults from there.
    ''' </summary>
    Public ReadOnly InstallationPath As String = Path.GetDirectoryName(GetType(Project).Assembly.Location)
    ''' <summary>
    ''' Lookup list for GetCustomSettingsHandlerByName, filled once at the end of the constructor.
    ''' </summary>
    Public ReadOnly Handlers As New List(Of ICustomSettingsHandler)
    Public ReadOnly ProjectSettings As Talratra.Testplan.Common.Project.SettingsHandler
    Public ReadOnly PropertySettings As Talratra.Testplan.Common.Properties.SettingsHandler
    Public ReadOnly ExportSettings As Export.SettingsHandler
    Public ReadOnly ToleranceSettings As CommonTolerances.SettingsHandler
    Public ReadOnly CalculationSettings As Calculations.SettingsHandler

    ''' <summary>
    ''' Order matters here: property settings are reloaded and handed, with the calculation
    ''' settings, to the shared ExportValueBase fields before ResetTypeList rebuilds the export
    ''' types, and the export handler is built only after that. Because the fields are shared, each
    ''' new instance replaces the handlers that the previous instance installed.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Folder)
        ProjectSettings = New Talratra.Testplan.Common.Project.SettingsHandler(Folder)
        PropertySettings = New Talratra.Testplan.Common.Properties.SettingsHandler(Folder, InstallationPath)
        PropertySettings.ReloadSettings()
        CalculationSettings = New Calculations.SettingsHandler(Folder)
        ExportValueBase.PropertySettingsHandler = PropertySettings
        ExportValueBase.CalculationSettingsHandler = CalculationSettings
        ExportTypeInfo.ResetTypeList()
        ' The temp folder serves as both folders of the export handler, and the supported file
        ' types come from ExportFileType.FileTypes.
        ExportSettings = New Export.SettingsHandler(Folder, Folder, New CustomExportOptions With {.SupportedFileTypes = ExportFileType.FileTypes})
        ToleranceSettings = New CommonTolerances.SettingsHandler(Folder, InstallationPath)
        ' The JALNENOR handler is given ProjectSettings, so it can only be created once that field
        ' is set.
        Handlers.AddRange({ProjectSettings, PropertySettings, CalculationSettings, ExportSettings, ToleranceSettings,
                           New Export.JALNENOR.SettingsHandler(Folder, ProjectSettings), New Forms.SettingsHandler(Folder)})
    End Sub

    ''' <summary>
    ''' Returns the first handler whose Name equals the argument, or Nothing when no handler has
    ''' that name.
    ''' </summary>
    Public Function GetCustomSettingsHandlerByName(Name As String) As ICustomSettingsHandler Implements ISettingsHandler.GetCustomSettingsHandlerByName
        Return Handlers.FirstOrDefault(Function(h) h.Name = Name)
    End Function
End Class

''' <summary>
''' One collection: the library keeps its settings handlers and lists in shared fields, as the
''' single add-in that uses it does.
''' </summary>
<Collection("Common")>
Public Class CommonTests

    ''' <summary>
    ''' Builds a value with precision 2 and copies it into a step. Deviations are set only when
    ''' lower is given, so an upper limit passed alone is dropped; for example, Value(Length, 12, 0,
    ''' 1) does keep 0 as a real lower limit.
    ''' </summary>
    Private Shared Function Value(type As EnumDimensionType, nominal As Double, Optional lower As Double? = Nothing, Optional upper As Double? = Nothing) As NominalValue
        Dim v As New NominalValue(type) With {.Value = nominal, .Precision = 2}
        If lower.HasValue Then
            v.Deviation.DeviationType = EnumDeviationType.Value
            v.Deviation.LowerDeviation = lower
            v.Deviation.UpperDeviation = upper
        End If
        Return v
    End Function

    ''' <summary>
    ''' Dimension 1 (12.5 -0.05/+0.1 mm), chamfer 2 (1.5 mm x 45°), tapped hole 3 and clearance hole 4.
    ''' </summary>
    Friend Shared Function NewProject(settings As CommonSettings) As Project
        ' The First calls throw unless the defaults contain an M6 thread, at least one fastener,
        ' and a "Measuring equipment" property whose list includes "Micrometer".
        Dim project As New Project
        Dim dimension As New TestStepDimension With {.Number = 1, .Name = "D1", .Page = 1}
        ' CopyTo fills the step's own NominalValue instead of replacing the object, so the step
        ' keeps its instance.
        Value(EnumDimensionType.Diameter, 12.5, -0.05, 0.1).CopyTo(dimension.NominalValue)
        ' The 0.5 in reference value is set here so the round trip can check that the unit comes
        ' back as the same shared Unit.
        dimension.NominalValue.Deviation.ReferenceValue = 0.5
        dimension.NominalValue.Deviation.ReferenceUnit = Unit.GetByUnit("in")
        Dim chamfer As New TestStepChamfer With {.Number = 2, .Name = "C1", .Page = 1, .MultiValue = 2}
        Value(EnumDimensionType.Length, 1.5, -0.2, 0.2).CopyTo(chamfer.Distance)
        chamfer.Angle.Value = 45
        chamfer.Angle.Deviation.DeviationType = EnumDeviationType.ISO
        chamfer.Angle.Deviation.ISODeviation = "js13"
        Dim tapped As New TestStepHole With {.Number = 3, .Name = "H1", .Page = 2, .HoleType = EnumHoleType.TappedHole, .Thread = Calculator.GetThreads().First(Function(t) t.Size = "M6")}
        Value(EnumDimensionType.Length, 12, 0, 1).CopyTo(tapped.ThreadDepth)
        tapped.DrillPointAngle.Value = 118
        Dim clearance As New TestStepHole With {.Number = 4, .Name = "H2", .Page = 2, .HoleType = EnumHoleType.ClearanceHole}
        ' Takes the first fastener from the calculator's list; after loading, the test matches it
        ' by Id.
        clearance.FastenerData = New FastenerData(Calculator.GetFasteners().First(), EnumFitType.Normal)
        project.TestSteps.AddRange({dimension, chamfer, tapped, clearance})
        Dim equipment = settings.PropertySettings.PropertyDefinitions.First(Function(d) d.DisplayName = "Measuring equipment")
        dimension.PropertyValues.Add(New TestStepProperty(equipment) With {.ValueList = equipment.ListValues.First(Function(l) l.DisplayName = "Micrometer")})
        Return project
    End Function

    <Fact>
    Public Sub ProjectIsSavedAndLoadedBackEqual()
        Dim settings As New CommonSettings
        Dim project = NewProject(settings)
        ' A dimension toleranced by its upper limit alone and a chamfer whose angle is not given yet.
        Dim upperOnly As New TestStepDimension With {.Number = 5, .Name = "D2", .Page = 2}
        upperOnly.NominalValue.Value = 8
        upperOnly.NominalValue.Deviation.DeviationType = EnumDeviationType.Value
        upperOnly.NominalValue.Deviation.UpperDeviation = 0.1
        Dim noAngle As New TestStepChamfer With {.Number = 6, .Name = "C2", .Page = 2}
        noAngle.Distance.Value = 1
        noAngle.Angle.Value = Nothing
        project.TestSteps.AddRange({upperOnly, noAngle})
        ' The factory needs the project settings and the property settings, which resolve property
        ' definitions such as the measuring equipment.
        Dim factory As New ProjectFactory(settings.ProjectSettings, settings.PropertySettings)
        Dim stream As New MemoryStream
        ' The drawing name passed here must come back as DrawingFile.
        factory.SaveProject(project, stream, "part.idw")

        ' Loads from a new stream over the saved bytes, so reading starts at position 0 whatever
        ' position the save left behind.
        Dim loaded = factory.LoadProject(New MemoryStream(stream.ToArray()))

        Assert.Equal("part.idw", loaded.DrawingFile)
        Dim dimension = loaded.TestSteps.OfType(Of TestStepDimension).Single(Function(d) d.Number = 1)
        ' Compares the whole NominalValue, deviations included, with the original; index 0 still
        ' holds it because AddRange keeps order.
        Assert.Equal(CType(project.TestSteps(0), TestStepDimension).NominalValue, dimension.NominalValue)
        ' Assert.Same requires the loaded reference unit to be the shared Unit instance, not an
        ' equal copy.
        Assert.Same(Unit.GetByUnit("in"), dimension.NominalValue.Deviation.ReferenceUnit)
        Assert.Equal("Micrometer", dimension.PropertyValues.Single(Function(p) p.Definition.DisplayName = "Measuring equipment").ValueList.DisplayName)
        Dim chamfer = loaded.TestSteps.OfType(Of TestStepChamfer).Single(Function(c) c.Number = 2)
        Assert.Equal(2, chamfer.MultiValue)
        Assert.Equal(CType(project.TestSteps(1), TestStepChamfer).Distance, chamfer.Distance)
        ' Only the angle's value was set before saving, yet it must load in degrees.
        Assert.Equal(45.0, chamfer.Angle.Value)
        Assert.Same(Unit.GetByUnit("°"), chamfer.Angle.Unit)
        ' Ordering by number makes holes(0) the tapped hole 3 and holes(1) the clearance hole 4.
        Dim holes = loaded.TestSteps.OfType(Of TestStepHole).OrderBy(Function(h) h.Number).ToList()
        Assert.Equal("M6", holes(0).Thread.Size)
        Assert.Equal(CType(project.TestSteps(2), TestStepHole).ThreadDepth, holes(0).ThreadDepth)
        Assert.Equal(118.0, holes(0).DrillPointAngle.Value)
        Assert.Equal(Calculator.GetFasteners().First().Id, holes(1).FastenerData.Fastener.Id)
        Assert.Equal(EnumFitType.Normal, holes(1).FastenerData.FitType)
        Assert.Equal(2, holes(1).Page)
        ' A deviation with only an upper limit must keep LowerDeviation as Nothing rather than
        ' turning it into 0.
        Dim upperOnlyLoaded = loaded.TestSteps.OfType(Of TestStepDimension).Single(Function(d) d.Number = 5).NominalValue.Deviation
        Assert.Equal(EnumDeviationType.Value, upperOnlyLoaded.DeviationType)
        Assert.Equal(New Double?(0.1), upperOnlyLoaded.UpperDeviation)
        Assert.Null(upperOnlyLoaded.LowerDeviation)
        ' The chamfer saved with a Nothing angle still loads, and its distance survives.
        Assert.Equal(1.0, loaded.TestSteps.OfType(Of TestStepChamfer).Single(Function(c) c.Number = 6).Distance.Value)
    End Sub

    <Fact>
    Public Sub NextNumberCountsPerPageAndATakenNumberIsRefused()
        Dim project = NewProject(New CommonSettings)
        ' Page 1 holds numbers 1 and 2, so it expects 3; page 2 holds 3 and 4, so 5; the empty
        ' page 3 starts at 1; and -1 expects one past the highest number in the whole project, 5.
        Assert.Equal(3, project.GetNextTestStepNumber(1))
        Assert.Equal(5, project.GetNextTestStepNumber(2))
        Assert.Equal(1, project.GetNextTestStepNumber(3))
        Assert.Equal(5, project.GetNextTestStepNumber(-1))
        ' Number 3 belongs to the tapped hole and is refused; with the second argument 1 the same
        ' number is accepted, and the free number 5 is accepted.
        Assert.False(project.ValidateNumber(3))
        Assert.True(CBool(project.ValidateNumber(3, 1)))
        Assert.True(project.ValidateNumber(5))
    End Sub

    <Fact>
    Public Sub IsoDeviationAndCommonToleranceClassFillDeviationValues()
        Dim settings As New CommonSettings
        ' The length class selects the tolerance tables, both for the ISO fit and for the common
        ' tolerance rows.
        Dim length = DimensionClassInfo.GetDimensionClassByType(EnumDimensionClass.Length)
        Dim iso = Value(EnumDimensionType.Diameter, 25)
        iso.Deviation.DeviationType = EnumDeviationType.ISO
        iso.Deviation.ISODeviation = "H7"
        ' For 25 mm, H7 must give +0.021 and 0, compared to six decimals.
        Assert.Equal(0.021, CDbl(Deviation.GetDeviationValueNative(iso, "UpperDeviation", length, Nothing)), 6)
        Assert.Equal(0.0, CDbl(Deviation.GetDeviationValueNative(iso, "LowerDeviation", length, Nothing)), 6)

        ' ISO 2768-m: over 6 up to 30 mm is +-0.2, over 30 up to 120 mm +-0.3; without a class there is none.
        Dim medium = settings.ToleranceSettings.CommonToleranceClasses.Single(Function(c) c.Name = "ISO 2768-m")
        Dim general = Value(EnumDimensionType.Length, 25)
        ' The Native call returns the number, while GetDeviationValue returns text with three
        ' decimals, so -0.2 reads "-0.200".
        Assert.Equal(0.2, CDbl(Deviation.GetDeviationValueNative(general, "UpperDeviation", length, medium)), 6)
        Assert.Equal("-0.200", Deviation.GetDeviationValue(general, "LowerDeviation", length, medium))
        Assert.Equal("", Deviation.GetDeviationValue(general, "LowerDeviation", length, Nothing))
        ' A reference value in inch (2 in = 50.8 mm) is looked up instead of the nominal value.
        general.Deviation.ReferenceValue = 2
        general.Deviation.ReferenceUnit = Unit.GetByUnit("in")
        Assert.Equal(0.3, CDbl(Deviation.GetDeviationValueNative(general, "UpperDeviation", length, medium)), 6)
        ' A value given in inch (1 in = 25.4 mm) is looked up in mm and the deviation given back in inch.
        Dim inch = Value(EnumDimensionType.Length, 1)
        inch.Unit = Unit.GetByUnit("in")
        ' 0.2 mm back in inch is 0.2 / 25.4, about 0.00787.
        Assert.Equal(0.2 / 25.4, CDbl(Deviation.GetDeviationValueNative(inch, "UpperDeviation", length, medium)), 6)
        ' With an inch reference value too, the row is picked by its length in mm, converted once.
        inch.Deviation.ReferenceValue = 2
        inch.Deviation.ReferenceUnit = Unit.GetByUnit("in")
        Assert.Equal(0.3 / 25.4, CDbl(Deviation.GetDeviationValueNative(inch, "UpperDeviation", length, medium)), 6)

        ' Precision-based sets give the row of the value's precision, as text with that precision.
        Dim precisionClass As New ClassInfo(9, "Precision", False)
        Dim precisionSet As New SetInfo(9, "Precision", length, Unit.GetByUnit("mm"), DefinitionType.GetDefinitionTypeByType(EnumSetDefinitionType.PrecisionBased), False)
        precisionSet.PrecisionRows.Add(New PrecisionRowInfo(2, 0.05))
        precisionClass.Sets.Add(precisionSet)
        Assert.Equal("-0.05", Deviation.GetDeviationValue(general, "LowerDeviation", length, precisionClass))
    End Sub

    <Fact>
    Public Sub CalculationFormulaIsEvaluatedOnTheStepValues()
        Dim settings As New CommonSettings
        Dim dimensionType = ExportTypeInfo.TypeList.First(Function(t) t.ID = "Dimension")
        ' The formula adds nominal and upper deviation: 12.5 + 0.1 = 12.6.
        settings.CalculationSettings.Calculations.Add(New Calculations.CalculationDefinition With {
            .Id = Guid.NewGuid(), .Name = "Maximum", .ResultType = Calculations.EnumResultType.Float, .ExportType = dimensionType, .Formula = "{v} + {ud}"})
        ' Rebuilding the type list makes the new calculation appear as a Calculation value of the
        ' Dimension type, which is why the type is fetched again from the rebuilt list.
        ExportTypeInfo.ResetTypeList()
        dimensionType = ExportTypeInfo.TypeList.First(Function(t) t.ID = "Dimension")
        Dim calculation = dimensionType.Values.Single(Function(v) v.ValueType = EnumExportValueType.Calculation)
        ' Column position 0 puts the calculated value in the first cell of the row.
        Dim mapping As New MappingInfo(calculation) With {.Column = New ColumnInfo With {.Position = 0}}

        Dim dimension As New TestStepDimension With {.Number = 7}
        Value(EnumDimensionType.Length, 12.5, -0.05, 0.1).CopyTo(dimension.NominalValue)
        ' One mapping yields one row, whose cell 0 is parsed below.
        Dim rows = dimension.ToDataArray(New List(Of MappingInfo) From {mapping}, 1, False, Nothing)

        Assert.Equal(12.6, Double.Parse(rows.Single()(0)), 6)
        ' A double passes the check for Float and fails it for Text.
        Assert.True(Calculations.CalculationSolver.CheckResultType(Calculations.EnumResultType.Float, 12.6))
        Assert.False(Calculations.CalculationSolver.CheckResultType(Calculations.EnumResultType.Text, 12.6))
    End Sub

    ''' <summary>
    ''' The stamp editor of the add-in: the step's name and dimension class are changed in the
    ''' dialog and saved with the Save button.
    ''' </summary>
    <Fact>
    Public Sub EditDialogSavesTheChangedStep()
        Dim settings As New CommonSettings
        Dim project = NewProject(settings)
        Dim dimension = project.TestSteps.OfType(Of TestStepDimension).Single()
        ' The form is shown modally further down; the timer's Tick runs on the same message loop
        ' while ShowDialog waits, and that is where the dialog is filled in.
        Dim form As New frmEditTestStep(New EditTestStepSettings, Nothing)
        form.DisplayData(dimension, dimension.Copy(), False, project)
        Dim timer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                ' Stopping first makes the handler run only once.
                timer.Stop()
                Dim all = Descendants(form).ToList()
                ' The field table is the one holding a "Name" label; the cell at column 1, row 1
                ' is taken as the name box.
                Dim fields = all.OfType(Of Windows.Forms.TableLayoutPanel).First(Function(t) t.Controls.OfType(Of Windows.Forms.Label).Any(Function(l) l.Text = "Name"))
                fields.GetControlFromPosition(1, 1).Text = "Bore"
                ' Single throws unless the dialog has exactly one combo box.
                all.OfType(Of Windows.Forms.ComboBox).Single().SelectedItem = DimensionClassInfo.GetDimensionClassByType(EnumDimensionClass.BrokenEdges)
                all.OfType(Of Windows.Forms.Button).First(Function(b) b.Text = "Save").PerformClick()
            End Sub
        timer.Start()

        ' ShowDialog returns only after the Save click has closed the dialog, and it must report
        ' OK.
        Assert.Equal(Windows.Forms.DialogResult.OK, form.ShowDialog())
        ' The edits are written back into the dimension passed first to DisplayData, while its
        ' nominal value stays 12.5.
        Assert.Equal("Bore", dimension.Name)
        Assert.Equal(EnumDimensionClass.BrokenEdges, dimension.DimensionClass)
        Assert.Equal(12.5, dimension.NominalValue.Value)
        Assert.False(form.Inserted)
    End Sub

    ''' <summary>
    ''' Pre-order walk: each child is yielded before its own children, recursively to any depth.
    ''' </summary>
    Private Shared Iterator Function Descendants(control As Windows.Forms.Control) As IEnumerable(Of Windows.Forms.Control)
        For Each child As Windows.Forms.Control In control.Controls
            Yield child
            For Each grandChild In Descendants(child)
                Yield grandChild
            Next
        Next
    End Function
End Class
