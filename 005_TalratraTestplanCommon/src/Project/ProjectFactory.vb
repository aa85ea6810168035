' Converts a Project to and from XML through the typed ProjectDataStore. Saving writes one project
' row with the drawing file name, one row per test step in the table for its type, one property
' row per property keyed by the step's Number, and one row per project parameter, then writes the
' store as XML from position 0. Loading reads the XML from position 0, rebuilds the steps table by
' table, and attaches properties to steps by Number. It then fills in default properties and
' creates one parameter for every configured definition, setting the stored values. The two
' settings handlers given to the constructor are read only while loading, to match stored
' definition ids and keys.
Option Strict On

Imports System.IO
Imports System.Linq
Imports Talratra.Testplan.Common.Properties
Imports Talratra.Testplan.Common.TestStep
Imports Talratra.Testplan.Common.CommonTolerances
Imports Talratra.Testplan.Common.Units

Namespace Talratra.Testplan.Common.Project
    ''' <summary>
    ''' Holds no project state of its own; each save or load builds a fresh ProjectDataStore, so one
    ''' factory can serve many projects in turn.
    ''' </summary>
    Public Class ProjectFactory
        ''' <summary>
        ''' Supplies the list of parameter definitions; LoadProject creates one ProjectParameter per
        ''' entry and looks up stored values by each definition's Key.
        ''' </summary>
        Private mProjectParameterSettingsHandler As SettingsHandler
        ''' <summary>
        ''' Supplies the property definitions; LoadProperties uses them to resolve stored definition
        ''' ids and to add default properties a step lacks.
        ''' </summary>
        Private mPropertySettingsHandler As Talratra.Testplan.Common.Properties.SettingsHandler

        ''' <summary>
        ''' Both handlers are stored as given without a Nothing check; saving never touches them,
        ''' but loading dereferences both.
        ''' </summary>
        Public Sub New(projectParameterSettingsHandler As SettingsHandler,
                       propertySettingsHandler As Talratra.Testplan.Common.Properties.SettingsHandler)
            mProjectParameterSettingsHandler = projectParameterSettingsHandler
            mPropertySettingsHandler = propertySettingsHandler
        End Sub


#Region "Speichern"

        ''' <summary>
        ''' Passes an empty file name, so the DrawingFileName column holds an empty string rather
        ''' than null, and a later load assigns that empty string to DrawingFile.
        ''' </summary>
        Public Sub SaveProject(currentProject As Project, stream As MemoryStream)
            SaveProject(currentProject, stream, "")
        End Sub

        ''' <summary>
        ''' Fills a new ProjectDataStore in three passes (project row, steps with their properties,
        ''' parameters) and only then writes it, so the stream receives nothing if any step throws
        ''' while being copied.
        ''' </summary>
        Public Sub SaveProject(currentProject As Project, stream As MemoryStream, drawingFileName As String)

            'Projekt -> DataStore
            Dim projectStore = New ProjectDataStore()
            ' Exactly one project row is created; LoadProject reads only the first row and loads
            ' nothing at all when this table is empty.
            Dim projectRow As ProjectDataStore.ProjectRow = projectStore.Project.NewProjectRow()
            projectRow.DrawingFileName = drawingFileName
            projectStore.Project.AddProjectRow(projectRow)

            ' Adds one row per step to its type's table and the step's property rows to
            ' PropertyValues, all linked by the step's Number.
            SaveTestSteps(currentProject, projectStore)

            'Parameters
            For Each parameter As ProjectParameter In currentProject.ProjectParameters
                ' The row stores the definition's Key and the value as text; on load the value is
                ' only restored when a configured definition with the same key, compared
                ' case-insensitively, still exists.
                Dim row As ProjectDataStore.ProjectParameterRow = projectStore.ProjectParameter.NewProjectParameterRow()
                row.DefinitionID = parameter.Definition.Key
                row.Value = parameter.SerializeValue()
                projectStore.ProjectParameter.AddProjectParameterRow(row)
            Next

            'DataStore -> Stream
            stream.Seek(0, SeekOrigin.Begin)
            ' Writing starts at position 0 because of the Seek above, and the stream is left
            ' positioned after the XML; LoadProject seeks back to 0 itself, so the same stream can
            ' be reloaded without rewinding.
            projectStore.WriteXml(stream)
        End Sub

        ''' <summary>
        ''' Copies each step into the table matching its TestStepType and then its properties; steps
        ''' are saved in the project's order, but loading regroups them by table.
        ''' </summary>
        Private Sub SaveTestSteps(project As Project, projectStore As ProjectDataStore)
            For Each testStep As TestStepBase In project.TestSteps

                ' TestStepType must agree with the runtime class: TryCast yields Nothing on a
                ' mismatch and the first subclass member access then throws. A type without a Case
                ' here gets no step row, yet SaveProperties still writes its property rows, which
                ' no loaded step will carry.
                Select Case testStep.TestStepType
                    Case EnumTestStepType.Chamfer
                        Dim testStepChamfer = TryCast(testStep, TestStepChamfer)
                        Dim row As ProjectDataStore.TestStepChamferRow = projectStore.TestStepChamfer.NewTestStepChamferRow()
                        ' These base fields are written for most step types, the stamp position
                        ' split into separate X and Y columns; Number is the key that property
                        ' rows use to find their step again on load.
                        row.Number = testStep.Number
                        row.Name = testStep.Name
                        row.Text = testStep.Text
                        row.MultiValue = testStep.MultiValue
                        row.StampPositionX = testStep.StampPosition.X
                        row.StampPositionY = testStep.StampPosition.Y
                        row.StampAngle = testStep.StampAngle
                        row.OverwriteStampAngle = testStep.OverwriteStampAngle
                        row.Page = testStep.Page
                        ' The chamfer distance is written only when it has a value; otherwise the
                        ' column stays null. The same holds for the chamfer angle and for the
                        ' dimension's nominal value.
                        If testStepChamfer.Distance.Value.HasValue Then
                            row.Distance = testStepChamfer.Distance.Value.Value
                        End If
                        ' Precision, deviation type, unit and tolerance precision are written even
                        ' when the distance itself is null, so a step's settings survive a round
                        ' trip without a value.
                        row.DistancePrecision = testStepChamfer.Distance.Precision
                        ' Enum values are stored as their integer codes; LoadTestSteps casts them
                        ' back with CType without checking that the code is a defined member.
                        row.DistanceDeviationType = CInt(testStepChamfer.Distance.Deviation.DeviationType)
                        row.DistanceUnit = testStepChamfer.Distance.Unit.Unit
                        row.DistanceTolPrecision = testStepChamfer.Distance.Deviation.Precision

                        ' Each limit is written only when set, so a one-sided tolerance leaves the
                        ' other column null and the loader falls into its branch that keeps single
                        ' limits.
                        If testStepChamfer.Distance.Deviation.LowerDeviation.HasValue Then
                            row.DistanceLowerDeviation = testStepChamfer.Distance.Deviation.LowerDeviation.Value
                        End If

                        If testStepChamfer.Distance.Deviation.UpperDeviation.HasValue Then
                            row.DistanceUpperDeviation = testStepChamfer.Distance.Deviation.UpperDeviation.Value
                        End If

                        If testStepChamfer.Angle.Value.HasValue Then
                            row.Angle = testStepChamfer.Angle.Value.Value
                        End If
                        ' The angle repeats the distance pattern; unlike the distance, it also
                        ' carries a reference value below.
                        row.AnglePrecision = testStepChamfer.Angle.Precision
                        row.AngleDeviationType = CInt(testStepChamfer.Angle.Deviation.DeviationType)
                        row.AngleUnit = testStepChamfer.Angle.Unit.Unit
                        row.AngleTolPrecision = testStepChamfer.Angle.Deviation.Precision

                        If testStepChamfer.Angle.Deviation.LowerDeviation.HasValue Then
                            row.AngleLowerDeviation = testStepChamfer.Angle.Deviation.LowerDeviation.Value
                        End If

                        If testStepChamfer.Angle.Deviation.UpperDeviation.HasValue Then
                            row.AngleUpperDeviation = testStepChamfer.Angle.Deviation.UpperDeviation.Value
                        End If

                        ' The reference unit is written only together with a reference value, so a
                        ' unit without a value is lost on save.
                        If testStepChamfer.Angle.Deviation.ReferenceValue.HasValue Then
                            row.AngleRefValue = testStepChamfer.Angle.Deviation.ReferenceValue.Value
                            row.AngleRefUnit = testStepChamfer.Angle.Deviation.ReferenceUnit?.Unit
                        End If

                        projectStore.TestStepChamfer.AddTestStepChamferRow(row)

                    Case EnumTestStepType.Dimension
                        Dim testStepDimension = TryCast(testStep, TestStepDimension)
                        Dim row As ProjectDataStore.TestStepDimensionRow = projectStore.TestStepDimension.NewTestStepDimensionRow()
                        ' DimensionClass is saved so the loader can choose a default angle or
                        ' length unit when the Unit column is null.
                        row.DimensionClass = CInt(testStep.DimensionClass)
                        row.Number = testStep.Number
                        row.Name = testStep.Name
                        row.Text = testStep.Text
                        row.MultiValue = testStep.MultiValue
                        row.StampPositionX = testStep.StampPosition.X
                        row.StampPositionY = testStep.StampPosition.Y
                        row.StampAngle = testStep.StampAngle
                        row.OverwriteStampAngle = testStep.OverwriteStampAngle
                        row.Page = testStep.Page
                        ' The dimension type is stored as an integer; the loader sets Other first
                        ' and overwrites it only when this column is present.
                        row.DimensionType = CInt(testStepDimension.NominalValue.ValueType)
                        If testStepDimension.NominalValue.Value.HasValue Then
                            row.NominalValue = testStepDimension.NominalValue.Value.Value
                        End If
                        row.DeviationType = CInt(testStepDimension.NominalValue.Deviation.DeviationType)

                        ' Lower and upper limits each stay null when unset; the loader builds a
                        ' fresh Deviation only when the deviation type and both limits are
                        ' present.
                        If testStepDimension.NominalValue.Deviation.LowerDeviation.HasValue Then
                            row.LowerDeviationValue = testStepDimension.NominalValue.Deviation.LowerDeviation.Value
                        End If

                        If testStepDimension.NominalValue.Deviation.UpperDeviation.HasValue Then
                            row.UpperDeviationValue = testStepDimension.NominalValue.Deviation.UpperDeviation.Value
                        End If

                        ' The ISO text is written alongside any limits; when both limits and a
                        ' type are stored, the loader keeps the limits and ignores this text.
                        row.ISODeviation = testStepDimension.NominalValue.Deviation.ISODeviation
                        row.Precision = testStepDimension.NominalValue.Precision
                        row.TolerancePrecision = testStepDimension.NominalValue.Deviation.Precision
                        ' The null-conditional leaves the column unassigned in effect when no Unit
                        ' object is set, and the loader then falls back to the class default.
                        row.Unit = testStepDimension.NominalValue.Unit?.Unit

                        ' As with the chamfer angle, the reference unit is written only when a
                        ' reference value exists.
                        If testStepDimension.NominalValue.Deviation.ReferenceValue.HasValue Then
                            row.ReferenceValue = testStepDimension.NominalValue.Deviation.ReferenceValue.Value
                            row.ReferenceUnit = testStepDimension.NominalValue.Deviation.ReferenceUnit?.Unit
                        End If

                        projectStore.TestStepDimension.AddTestStepDimensionRow(row)

                    Case EnumTestStepType.GeometricTolerance
                        Dim TestStepGeometricTolerance = TryCast(testStep, TestStepGeometricTolerance)
                        Dim row As ProjectDataStore.TestStepGeometricToleranceRow = projectStore.TestStepGeometricTolerance.NewTestStepGeometricToleranceRow()
                        row.Number = testStep.Number
                        row.Name = testStep.Name
                        row.Text = testStep.Text
                        row.MultiValue = testStep.MultiValue
                        row.StampPositionX = testStep.StampPosition.X
                        row.StampPositionY = testStep.StampPosition.Y
                        row.StampAngle = testStep.StampAngle
                        row.OverwriteStampAngle = testStep.OverwriteStampAngle
                        row.Page = testStep.Page

                        ' The geometric tolerance fields are copied one-to-one; each is restored
                        ' on load only when its column is not null.
                        row.Symbol = TestStepGeometricTolerance.Symbol
                        row.Tolerance1 = TestStepGeometricTolerance.Tolerance1
                        row.Tolerance2 = TestStepGeometricTolerance.Tolerance2
                        row.Datum1 = TestStepGeometricTolerance.Datum1
                        row.Datum2 = TestStepGeometricTolerance.Datum2
                        row.Datum3 = TestStepGeometricTolerance.Datum3
                        row.Notes = TestStepGeometricTolerance.Notes

                        projectStore.TestStepGeometricTolerance.AddTestStepGeometricToleranceRow(row)

                    Case EnumTestStepType.Surface
                        Dim testStepSurface = TryCast(testStep, TestStepSurface)
                        Dim row As ProjectDataStore.TestStepSurfaceRow = projectStore.TestStepSurface.NewTestStepSurfaceRow()
                        row.Number = testStep.Number
                        row.Name = testStep.Name
                        row.Text = testStep.Text
                        row.MultiValue = testStep.MultiValue
                        row.StampPositionX = testStep.StampPosition.X
                        row.StampPositionY = testStep.StampPosition.Y
                        row.StampAngle = testStep.StampAngle
                        row.OverwriteStampAngle = testStep.OverwriteStampAngle
                        row.Page = testStep.Page

                        ' Surface type and direction are enums stored as integers and cast back on
                        ' load.
                        row.SurfaceType = CInt(testStepSurface.SurfaceType)
                        row.RoughnessValue1 = testStepSurface.RoughnessValue1
                        row.RoughnessValue2 = testStepSurface.RoughnessValue2
                        row.ProcessNote = testStepSurface.ProcessNote
                        row.MachineAllowance = testStepSurface.MachineAllowance
                        row.Direction = CInt(testStepSurface.Direction)

                        projectStore.TestStepSurface.AddTestStepSurfaceRow(row)

                    Case EnumTestStepType.Value
                        Dim testStepValue = TryCast(testStep, TestStepValue)
                        ' Value steps store no Text column, and the loader reads none for them, so
                        ' a text on such a step is not persisted.
                        Dim row As ProjectDataStore.TestStepValueRow = projectStore.TestStepValue.NewTestStepValueRow()
                        row.Number = testStep.Number
                        row.Name = testStep.Name
                        row.MultiValue = testStep.MultiValue
                        row.StampPositionX = testStep.StampPosition.X
                        row.StampPositionY = testStep.StampPosition.Y
                        row.StampAngle = testStep.StampAngle
                        row.OverwriteStampAngle = testStep.OverwriteStampAngle
                        row.Page = testStep.Page

                        row.NominalValue = testStepValue.NominalValue
                        row.Unit = testStepValue.Unit
                        row.Precision = testStepValue.Precision

                        projectStore.TestStepValue.AddTestStepValueRow(row)

                    Case EnumTestStepType.Text
                        Dim testStepText = TryCast(testStep, TestStepText)
                        Dim row As ProjectDataStore.TestStepTextRow = projectStore.TestStepText.NewTestStepTextRow()
                        row.Number = testStep.Number
                        row.Name = testStep.Name
                        row.MultiValue = testStep.MultiValue
                        row.StampPositionX = testStep.StampPosition.X
                        row.StampPositionY = testStep.StampPosition.Y
                        row.StampAngle = testStep.StampAngle
                        row.OverwriteStampAngle = testStep.OverwriteStampAngle
                        row.Page = testStep.Page

                        ' The text column comes from the TestStepText reference rather than from
                        ' the base step, and text steps write no other Text value.
                        row.Text = testStepText.Text

                        projectStore.TestStepText.AddTestStepTextRow(row)

                    Case EnumTestStepType.HoleSimple
                        Dim testStepHoleSimple = TryCast(testStep, TestStepHoleSimple)
                        Dim row As ProjectDataStore.TestStepHoleSimpleRow = projectStore.TestStepHoleSimple.NewTestStepHoleSimpleRow()
                        row.Number = testStep.Number
                        row.Name = testStep.Name
                        row.Text = testStep.Text
                        row.MultiValue = testStep.MultiValue
                        row.StampPositionX = testStep.StampPosition.X
                        row.StampPositionY = testStep.StampPosition.Y
                        row.StampAngle = testStep.StampAngle
                        row.OverwriteStampAngle = testStep.OverwriteStampAngle
                        row.Page = testStep.Page

                        ' The simple hole stores one value beyond the shared base fields.
                        row.Value = testStepHoleSimple.Value

                        projectStore.TestStepHoleSimple.AddTestStepHoleSimpleRow(row)

                    Case EnumTestStepType.Hole
                        Dim testStepHole = TryCast(testStep, TestStepHole)
                        Dim row As ProjectDataStore.TestStepHoleRow = projectStore.TestStepHole.NewTestStepHoleRow()
                        row.Number = testStep.Number
                        row.Name = testStep.Name
                        row.Text = testStep.Text
                        row.MultiValue = testStep.MultiValue
                        row.StampPositionX = testStep.StampPosition.X
                        row.StampPositionY = testStep.StampPosition.Y
                        row.StampAngle = testStep.StampAngle
                        row.OverwriteStampAngle = testStep.OverwriteStampAngle
                        row.Page = testStep.Page

                        ' Five hole enums are stored as integers; the loader casts each back only
                        ' when its column is present.
                        row.DrillType = CInt(testStepHole.DrillType)
                        row.HoleType = CInt(testStepHole.HoleType)
                        row.TerminationType = CInt(testStepHole.TerminationType)
                        row.DrillPointType = CInt(testStepHole.DrillPointType)
                        row.ThreadFullDepth = CInt(testStepHole.ThreadFullDepth)

                        ' Each hole measurement stores its value, deviation type, ISO text,
                        ' precision, limits, tolerance precision and unit; the drill point angle
                        ' additionally stores a reference value, as the countersunk head angle
                        ' does below.
                        If testStepHole.DrillPointAngle.Value.HasValue Then
                            row.DrillPointAngle = testStepHole.DrillPointAngle.Value.Value
                        End If

                        row.DrillPointAngleDeviationType = CInt(testStepHole.DrillPointAngle.Deviation.DeviationType)
                        row.DrillPointAngleISO = testStepHole.DrillPointAngle.Deviation.ISODeviation
                        row.DrillPointAnglePrecision = testStepHole.DrillPointAngle.Precision

                        If testStepHole.DrillPointAngle.Deviation.LowerDeviation.HasValue Then
                            row.DrillPointAngleLower = testStepHole.DrillPointAngle.Deviation.LowerDeviation.Value
                        End If

                        If testStepHole.DrillPointAngle.Deviation.UpperDeviation.HasValue Then
                            row.DrillPointAngleUpper = testStepHole.DrillPointAngle.Deviation.UpperDeviation.Value
                        End If

                        row.DrillPointAngleTolPrecision = testStepHole.DrillPointAngle.Deviation.Precision
                        row.DrillPointAngleUnit = testStepHole.DrillPointAngle.Unit.Unit

                        If testStepHole.DrillPointAngle.Deviation.ReferenceValue.HasValue Then
                            row.DrillPointAngleRefValue = testStepHole.DrillPointAngle.Deviation.ReferenceValue.Value
                            row.DrillPointAngleRefUnit = testStepHole.DrillPointAngle.Deviation.ReferenceUnit?.Unit
                        End If

                        ' The center hole depth and the following depth and diameter measurements
                        ' repeat this pattern without a reference value, so only the two angles
                        ' carry one.
                        If testStepHole.CenterHoleDepth.Value.HasValue Then
                            row.CenterHoleDepth = testStepHole.CenterHoleDepth.Value.Value
                        End If

                        row.CenterHoleDepthDeviationType = CInt(testStepHole.CenterHoleDepth.Deviation.DeviationType)
                        row.CenterHoleDepthISO = testStepHole.CenterHoleDepth.Deviation.ISODeviation
                        row.CenterHoleDepthPrecision = testStepHole.CenterHoleDepth.Precision

                        If testStepHole.CenterHoleDepth.Deviation.LowerDeviation.HasValue Then
                            row.CenterHoleDepthLower = testStepHole.CenterHoleDepth.Deviation.LowerDeviation.Value
                        End If

                        If testStepHole.CenterHoleDepth.Deviation.UpperDeviation.HasValue Then
                            row.CenterHoleDepthUpper = testStepHole.CenterHoleDepth.Deviation.UpperDeviation.Value
                        End If

                        row.CenterHoleDepthTolPrecision = testStepHole.CenterHoleDepth.Deviation.Precision
                        row.CenterHoleDepthUnit = testStepHole.CenterHoleDepth.Unit.Unit

                        If testStepHole.CenterHoleDiameter.Value.HasValue Then
                            row.CenterHoleDiameter = testStepHole.CenterHoleDiameter.Value.Value
                        End If

                        row.CenterHoleDiameterDeviationType = CInt(testStepHole.CenterHoleDiameter.Deviation.DeviationType)
                        row.CenterHoleDiameterISO = testStepHole.CenterHoleDiameter.Deviation.ISODeviation
                        row.CenterHoleDiameterPrecision = testStepHole.CenterHoleDiameter.Precision

                        If testStepHole.CenterHoleDiameter.Deviation.LowerDeviation.HasValue Then
                            row.CenterHoleDiameterLower = testStepHole.CenterHoleDiameter.Deviation.LowerDeviation.Value
                        End If

                        If testStepHole.CenterHoleDiameter.Deviation.UpperDeviation.HasValue Then
                            row.CenterHoleDiameterUpper = testStepHole.CenterHoleDiameter.Deviation.UpperDeviation.Value
                        End If

                        row.CenterHoleDiameterTolPrecision = testStepHole.CenterHoleDiameter.Deviation.Precision
                        row.CenterHoleDiameterUnit = testStepHole.CenterHoleDiameter.Unit.Unit

                        If testStepHole.ThreadDepth.Value.HasValue Then
                            row.ThreadDepth = testStepHole.ThreadDepth.Value.Value
                        End If

                        row.ThreadDepthDeviationType = CInt(testStepHole.ThreadDepth.Deviation.DeviationType)
                        row.ThreadDepthISO = testStepHole.ThreadDepth.Deviation.ISODeviation
                        row.ThreadDepthPrecision = testStepHole.ThreadDepth.Precision

                        If testStepHole.ThreadDepth.Deviation.LowerDeviation.HasValue Then
                            row.ThreadDepthLower = testStepHole.ThreadDepth.Deviation.LowerDeviation.Value
                        End If

                        If testStepHole.ThreadDepth.Deviation.UpperDeviation.HasValue Then
                            row.ThreadDepthUpper = testStepHole.ThreadDepth.Deviation.UpperDeviation.Value
                        End If

                        row.ThreadDepthTolPrecision = testStepHole.ThreadDepth.Deviation.Precision
                        row.ThreadDepthUnit = testStepHole.ThreadDepth.Unit.Unit

                        If testStepHole.CountersunkHeadDepth.Value.HasValue Then
                            row.CountersunkHeadDepth = testStepHole.CountersunkHeadDepth.Value.Value
                        End If

                        row.CountersunkHeadDepthDeviationType = CInt(testStepHole.CountersunkHeadDepth.Deviation.DeviationType)
                        row.CountersunkHeadDepthISO = testStepHole.CountersunkHeadDepth.Deviation.ISODeviation
                        row.CountersunkHeadDepthPrecision = testStepHole.CountersunkHeadDepth.Precision

                        If testStepHole.CountersunkHeadDepth.Deviation.LowerDeviation.HasValue Then
                            row.CountersunkHeadDepthLower = testStepHole.CountersunkHeadDepth.Deviation.LowerDeviation.Value
                        End If

                        If testStepHole.CountersunkHeadDepth.Deviation.UpperDeviation.HasValue Then
                            row.CountersunkHeadDepthUpper = testStepHole.CountersunkHeadDepth.Deviation.UpperDeviation.Value
                        End If

                        row.CountersunkHeadDepthTolPrecision = testStepHole.CountersunkHeadDepth.Deviation.Precision
                        row.CountersunkHeadDepthUnit = testStepHole.CountersunkHeadDepth.Unit.Unit

                        ' The countersunk head diameter is written after its depth here, while the
                        ' loader reads the diameter first; column order does not matter because
                        ' each is addressed by name.
                        If testStepHole.CountersunkHeadDiameter.Value.HasValue Then
                            row.CountersunkHeadDiameter = testStepHole.CountersunkHeadDiameter.Value.Value
                        End If

                        row.CountersunkHeadDiameterDeviationType = CInt(testStepHole.CountersunkHeadDiameter.Deviation.DeviationType)
                        row.CountersunkHeadDiameterISO = testStepHole.CountersunkHeadDiameter.Deviation.ISODeviation
                        row.CountersunkHeadDiameterPrecision = testStepHole.CountersunkHeadDiameter.Precision

                        If testStepHole.CountersunkHeadDiameter.Deviation.LowerDeviation.HasValue Then
                            row.CountersunkHeadDiameterLower = testStepHole.CountersunkHeadDiameter.Deviation.LowerDeviation.Value
                        End If

                        If testStepHole.CountersunkHeadDiameter.Deviation.UpperDeviation.HasValue Then
                            row.CountersunkHeadDiameterUpper = testStepHole.CountersunkHeadDiameter.Deviation.UpperDeviation.Value
                        End If

                        row.CountersunkHeadDiameterTolPrecision = testStepHole.CountersunkHeadDiameter.Deviation.Precision
                        row.CountersunkHeadDiameterUnit = testStepHole.CountersunkHeadDiameter.Unit.Unit

                        ' The countersunk head angle is the second hole measurement that carries a
                        ' reference value and unit.
                        If testStepHole.CountersunkHeadAngle.Value.HasValue Then
                            row.CountersunkHeadAngle = testStepHole.CountersunkHeadAngle.Value.Value
                        End If

                        row.CountersunkHeadAngleDeviationType = CInt(testStepHole.CountersunkHeadAngle.Deviation.DeviationType)
                        row.CountersunkHeadAngleISO = testStepHole.CountersunkHeadAngle.Deviation.ISODeviation
                        row.CountersunkHeadAnglePrecision = testStepHole.CountersunkHeadAngle.Precision

                        If testStepHole.CountersunkHeadAngle.Deviation.LowerDeviation.HasValue Then
                            row.CountersunkHeadAngleLower = testStepHole.CountersunkHeadAngle.Deviation.LowerDeviation.Value
                        End If

                        If testStepHole.CountersunkHeadAngle.Deviation.UpperDeviation.HasValue Then
                            row.CountersunkHeadAngleUpper = testStepHole.CountersunkHeadAngle.Deviation.UpperDeviation.Value
                        End If

                        row.CountersunkHeadAngleTolPrecision = testStepHole.CountersunkHeadAngle.Deviation.Precision
                        row.CountersunkHeadAngleUnit = testStepHole.CountersunkHeadAngle.Unit.Unit

                        If testStepHole.CountersunkHeadAngle.Deviation.ReferenceValue.HasValue Then
                            row.CountersunkHeadAngleRefValue = testStepHole.CountersunkHeadAngle.Deviation.ReferenceValue.Value
                            row.CountersunkHeadAngleRefUnit = testStepHole.CountersunkHeadAngle.Deviation.ReferenceUnit?.Unit
                        End If

                        ' The hole type decides which extra data is written: fastener data for a
                        ' clearance hole, a thread id for tapped and taper tapped holes, and
                        ' neither for a simple hole or any other type.
                        Select Case testStepHole.HoleType

                            Case EnumHoleType.ClearanceHole
                                If testStepHole.FastenerData IsNot Nothing Then
                                    ' Fastener data is stored as a string and rebuilt on load with
                                    ' FastenerData.DeserializeFromString.
                                    row.FastenerData = testStepHole.FastenerData.SerializeToString()
                                End If

                            Case EnumHoleType.TappedHole, EnumHoleType.TaperTappedHole
                                If testStepHole.Thread IsNot Nothing Then
                                    ' Only the thread's Id is stored; the loader resolves it
                                    ' against Standards.Calculator.GetThreads, comparing
                                    ' case-insensitively.
                                    row.Thread = testStepHole.Thread.Id
                                End If

                            Case EnumHoleType.SimpleHole

                        End Select

                        projectStore.TestStepHole.AddTestStepHoleRow(row)

                End Select

                ' Runs for every step, including one whose type matched no Case above.
                SaveProperties(testStep, projectStore)

            Next
        End Sub

        ''' <summary>
        ''' Writes one PropertyValues row per property of the step, linked to the step only by its
        ''' Number.
        ''' </summary>
        Private Sub SaveProperties(testStep As TestStepBase, projectStore As ProjectDataStore)
            For Each property_ As TestStepProperty In testStep.PropertyValues

                Dim row As ProjectDataStore.PropertyValuesRow = projectStore.PropertyValues.NewPropertyValuesRow()
                ' Number is the only link between a property row and its step, so two steps
                ' sharing a Number each receive both steps' property rows on load.
                row.Number = testStep.Number
                row.DefinitionId = property_.Definition.Id
                ' Each typed value is written only when it has one, so a property with only
                ' ValueDouble 2.5 set produces a row whose other value columns stay null.
                If property_.ValueBoolean.HasValue Then row.ValueBoolean = property_.ValueBoolean.Value
                If property_.ValueDouble.HasValue Then row.ValueDouble = property_.ValueDouble.Value
                If property_.ValueInteger.HasValue Then row.ValueInteger = property_.ValueInteger.Value
                ' An empty text is not written, so the column stays null and loading leaves
                ' ValueText as the new property holds it.
                If Not String.IsNullOrEmpty(property_.ValueText) Then row.ValueText = property_.ValueText
                ' The list entry is stored by its Id converted to text, and the loader converts it
                ' back with CDbl to compare against entry ids: an Id of 3 is written as "3" and
                ' matched as 3.0.
                If property_.ValueList IsNot Nothing Then row.ValueList = CStr(property_.ValueList.Id)
                projectStore.PropertyValues.AddPropertyValuesRow(row)
            Next
        End Sub

#End Region

#Region "Laden"

        ''' <summary>
        ''' Loads into a new Project and returns it, so the result holds only what the stream and
        ''' the settings handlers provide.
        ''' </summary>
        Public Function LoadProject(stream As MemoryStream) As Project
            Dim loadedProject = New Project()

            LoadProject(stream, loadedProject)

            Return loadedProject
        End Function

        ''' <summary>
        ''' Adds steps, properties and parameters to the given project without clearing what it
        ''' already holds.
        ''' </summary>
        Public Sub LoadProject(stream As MemoryStream, project As Project)
            'Stream -> Data Store
            Dim projectStore = New ProjectDataStore()
            ' Reading starts at position 0 whatever the stream's current position, so a stream
            ' just written by SaveProject loads directly.
            stream.Seek(0, SeekOrigin.Begin)
            ' Columns missing from the XML stay null in the typed rows, which is why every field
            ' below is guarded by its Is...Null check.
            projectStore.ReadXml(stream)

            'Projekt
            If projectStore.Project.Count > 0 Then
                ' Only the first project row is read; any further rows are ignored.
                Dim projectRow = TryCast(projectStore.Project.Rows(0), ProjectDataStore.ProjectRow)
                If Not projectRow.IsDrawingFileNameNull() Then project.DrawingFile = projectRow.DrawingFileName

                ' Steps must be loaded before properties, because LoadProperties walks
                ' project.TestSteps to attach property rows by Number; steps already in the
                ' project before this call receive properties and defaults as well.
                LoadTestSteps(project, projectStore)
                LoadProperties(project, projectStore)

#Region "Projektparameter"

                'Projektparameter (die sind optional)
                '---------------
                For Each definition As ParameterDefinition In mProjectParameterSettingsHandler.ParameterDefinitionList
                    ' Every configured definition gets a parameter, even without a stored value,
                    ' while stored rows whose key has no definition are dropped in the loop below.
                    Dim newParameter = New ProjectParameter(definition)
                    project.ProjectParameters.Add(newParameter)
                Next

                'Value laden
                For Each parameter As ProjectDataStore.ProjectParameterRow In projectStore.ProjectParameter
                    ' A stored row needs both a definition key and a value; a row missing either
                    ' leaves the parameter at what its constructor set.
                    If Not parameter.IsDefinitionIDNull() AndAlso Not parameter.IsValueNull() Then
                        ' Keys match regardless of case, so a stored key "MATERIAL" finds a
                        ' definition keyed "Material"; if several rows share a key, the last one
                        ' read wins.
                        Dim existingParameter = project.ProjectParameters.FirstOrDefault(Function(p) p.Definition.Key.Equals(parameter.DefinitionID, StringComparison.OrdinalIgnoreCase))
                        If existingParameter IsNot Nothing Then
                            ' The stored text is turned back into a value using the matched
                            ' definition, the counterpart of SerializeValue used when saving.
                            existingParameter.Value = ProjectParameter.DeserializeFromString(parameter.Value, existingParameter.Definition)
                        End If
                    End If
                Next

#End Region
            End If

        End Sub

        ''' <summary>
        ''' Rebuilds the steps table by table (dimension, chamfer, geometric tolerance, surface,
        ''' value, text, simple hole, hole), so the project's step order after loading follows this
        ''' grouping, not the order they were saved in.
        ''' </summary>
        Private Sub LoadTestSteps(project As Project, projectStore As ProjectDataStore)
            'TestStepDimension laden
            For Each row As ProjectDataStore.TestStepDimensionRow In projectStore.TestStepDimension

                Dim testStepDimension = New TestStepDimension()
                ' DimensionClass is read first because the unit fallback below depends on it.
                If (Not row.IsDimensionClassNull()) Then testStepDimension.DimensionClass = CType(row.DimensionClass, EnumDimensionClass)
                If (Not row.IsNumberNull()) Then testStepDimension.Number = row.Number
                If (Not row.IsMultiValueNull()) Then testStepDimension.MultiValue = row.MultiValue
                If (Not row.IsNameNull()) Then testStepDimension.Name = row.Name
                If (Not row.IsTextNull()) Then testStepDimension.Text = row.Text
                ' The stamp position is only set when both coordinates are stored; with either
                ' missing it keeps the step's initial position.
                If (Not row.IsStampPositionXNull() AndAlso Not row.IsStampPositionYNull()) Then testStepDimension.StampPosition = New PointD(row.StampPositionX, row.StampPositionY)
                If (Not row.IsStampAngleNull()) Then testStepDimension.StampAngle = row.StampAngle
                If (Not row.IsOverwriteStampAngleNull()) Then testStepDimension.OverwriteStampAngle = row.OverwriteStampAngle
                If (Not row.IsPageNull()) Then testStepDimension.Page = row.Page

                If (Not row.IsNominalValueNull()) Then testStepDimension.NominalValue.Value = row.NominalValue

                ' Precision is loaded before the deviation, because the two new Deviation objects
                ' below copy this precision as their own.
                If (Not row.IsPrecisionNull()) Then testStepDimension.NominalValue.Precision = row.Precision

                ' A stored unit is looked up by its text; without one, the unit follows the class:
                ' an Angle class gets the default angle unit, and every other class, including one
                ' left unset, gets the default length unit.
                If (Not row.IsUnitNull()) Then
                    testStepDimension.NominalValue.Unit = Unit.GetByUnit(row.Unit)
                Else
                    Select Case testStepDimension.DimensionClass
                        Case EnumDimensionClass.Angle
                            testStepDimension.NominalValue.Unit = Unit.DefaultAngleUnit
                        Case Else
                            testStepDimension.NominalValue.Unit = Unit.DefaultLengthUnit
                    End Select
                End If

                ' Other is the fallback so a row without a dimension type still yields a defined
                ' value type.
                testStepDimension.NominalValue.ValueType = EnumDimensionType.Other
                If (Not row.IsDimensionTypeNull()) Then testStepDimension.NominalValue.ValueType = CType(row.DimensionType, EnumDimensionType)

                ' There are three cases. With a type and both limits, a new Deviation holds the
                ' limits and any ISO text is ignored. With a type and a non-empty ISO text but a
                ' missing limit, a new Deviation holds the ISO text. With only the type, the
                ' existing Deviation gets that type and any single stored limit. Without a type,
                ' nothing here touches the Deviation.
                If (Not row.IsDeviationTypeNull() AndAlso
                    Not row.IsLowerDeviationValueNull() AndAlso
                    Not row.IsUpperDeviationValueNull()) Then

                    ' Type 1 with lower -0.1 and upper 0.2 lands here: a fresh Deviation with both
                    ' limits, the nominal precision, and whatever ISO text the row held discarded.
                    Dim deviation = New Deviation()
                    deviation.DeviationType = CType(row.DeviationType, EnumDeviationType)
                    deviation.LowerDeviation = row.LowerDeviationValue
                    deviation.UpperDeviation = row.UpperDeviationValue
                    ' This copy of the nominal precision is only a fallback; a stored tolerance
                    ' precision overwrites it a few lines below.
                    deviation.Precision = testStepDimension.NominalValue.Precision
                    testStepDimension.NominalValue.Deviation = deviation

                ElseIf (Not row.IsDeviationTypeNull() AndAlso
                    Not row.IsISODeviationNull() AndAlso
                    row.ISODeviation <> "") Then

                    ' A fresh Deviation here holds no limits; a single stored limit in this case
                    ' is not restored.
                    Dim deviation = New Deviation()
                    deviation.DeviationType = CType(row.DeviationType, EnumDeviationType)
                    deviation.ISODeviation = row.ISODeviation
                    deviation.Precision = testStepDimension.NominalValue.Precision
                    testStepDimension.NominalValue.Deviation = deviation

                ElseIf (Not row.IsDeviationTypeNull()) Then
                    ' This branch edits the Deviation the nominal value already holds, so a row
                    ' with type set and only an upper limit of 0.2 keeps the existing lower limit
                    ' untouched.
                    testStepDimension.NominalValue.Deviation.DeviationType = CType(row.DeviationType, EnumDeviationType)
                    If (Not row.IsLowerDeviationValueNull()) Then testStepDimension.NominalValue.Deviation.LowerDeviation = row.LowerDeviationValue
                    If (Not row.IsUpperDeviationValueNull()) Then testStepDimension.NominalValue.Deviation.UpperDeviation = row.UpperDeviationValue
                End If

                ' Applies to whichever Deviation the branches above left in place, including one
                ' no branch touched.
                If (Not row.IsTolerancePrecisionNull()) Then
                    testStepDimension.NominalValue.Deviation.Precision = row.TolerancePrecision
                End If

                ' Reference value and unit are read independently, so a stored unit is applied
                ' even without a stored value.
                If (Not row.IsReferenceValueNull()) Then
                    testStepDimension.NominalValue.Deviation.ReferenceValue = row.ReferenceValue
                End If

                If (Not row.IsReferenceUnitNull()) Then
                    testStepDimension.NominalValue.Deviation.ReferenceUnit = Unit.GetByUnit(row.ReferenceUnit)
                End If

                ' The step is added only after all its fields are set.
                project.TestSteps.Add(testStepDimension)
            Next

            'TestStepChamfer laden
            For Each row As ProjectDataStore.TestStepChamferRow In projectStore.TestStepChamfer

                ' Unlike the dimension, no default unit is assigned here; a chamfer without stored
                ' units keeps those its constructor gives it.
                Dim testStepChamfer = New TestStepChamfer()
                If (Not row.IsNumberNull()) Then testStepChamfer.Number = row.Number
                If (Not row.IsMultiValueNull()) Then testStepChamfer.MultiValue = row.MultiValue
                If (Not row.IsNameNull()) Then testStepChamfer.Name = row.Name
                If (Not row.IsTextNull()) Then testStepChamfer.Text = row.Text
                If (Not row.IsStampPositionXNull() AndAlso Not row.IsStampPositionYNull()) Then testStepChamfer.StampPosition = New PointD(row.StampPositionX, row.StampPositionY)
                If (Not row.IsStampAngleNull()) Then testStepChamfer.StampAngle = row.StampAngle
                If (Not row.IsOverwriteStampAngleNull()) Then testStepChamfer.OverwriteStampAngle = row.OverwriteStampAngle
                If (Not row.IsPageNull()) Then testStepChamfer.Page = row.Page

                ' The distance unit is set before the distance value; the angle's unit is applied
                ' after its value and precision.
                If (Not row.IsDistanceUnitNull()) Then testStepChamfer.Distance.Unit = Unit.GetByUnit(row.DistanceUnit)
                If (Not row.IsDistanceNull()) Then testStepChamfer.Distance.Value = row.Distance
                If (Not row.IsAngleNull()) Then testStepChamfer.Angle.Value = row.Angle
                If (Not row.IsDistancePrecisionNull()) Then testStepChamfer.Distance.Precision = row.DistancePrecision
                If (Not row.IsAnglePrecisionNull()) Then testStepChamfer.Angle.Precision = row.AnglePrecision
                If (Not row.IsAngleUnitNull()) Then testStepChamfer.Angle.Unit = Unit.GetByUnit(row.AngleUnit)

                If (Not row.IsDistanceDeviationTypeNull() AndAlso
                    Not row.IsDistanceLowerDeviationNull() AndAlso
                    Not row.IsDistanceUpperDeviationNull()) Then

                    ' This fresh Deviation takes no precision; only a stored distance tolerance
                    ' precision sets one below.
                    Dim deviation = New Deviation()
                    deviation.DeviationType = CType(row.DistanceDeviationType, EnumDeviationType)
                    deviation.LowerDeviation = row.DistanceLowerDeviation
                    deviation.UpperDeviation = row.DistanceUpperDeviation
                    testStepChamfer.Distance.Deviation = deviation

                ElseIf (Not row.IsDistanceDeviationTypeNull()) Then
                    ' With only the deviation type stored, the existing Deviation keeps its limits
                    ' unless a single limit column overwrites one.
                    testStepChamfer.Distance.Deviation.DeviationType = CType(row.DistanceDeviationType, EnumDeviationType)
                    If (Not row.IsDistanceLowerDeviationNull()) Then testStepChamfer.Distance.Deviation.LowerDeviation = row.DistanceLowerDeviation
                    If (Not row.IsDistanceUpperDeviationNull()) Then testStepChamfer.Distance.Deviation.UpperDeviation = row.DistanceUpperDeviation
                End If

                ' The stored tolerance precision is converted explicitly with CType, as Option
                ' Strict requires here.
                If (Not row.IsDistanceTolPrecisionNull()) Then testStepChamfer.Distance.Deviation.Precision = CType(row.DistanceTolPrecision, Integer)



                ' The angle deviation follows the same two branches as the distance deviation,
                ' with no ISO text branch.
                If (Not row.IsAngleDeviationTypeNull() AndAlso
                    Not row.IsAngleLowerDeviationNull() AndAlso
                    Not row.IsAngleUpperDeviationNull()) Then

                    Dim deviation = New Deviation()
                    deviation.DeviationType = CType(row.AngleDeviationType, EnumDeviationType)
                    deviation.LowerDeviation = row.AngleLowerDeviation
                    deviation.UpperDeviation = row.AngleUpperDeviation
                    testStepChamfer.Angle.Deviation = deviation

                ElseIf (Not row.IsAngleDeviationTypeNull()) Then
                    testStepChamfer.Angle.Deviation.DeviationType = CType(row.AngleDeviationType, EnumDeviationType)
                    If (Not row.IsAngleLowerDeviationNull()) Then testStepChamfer.Angle.Deviation.LowerDeviation = row.AngleLowerDeviation
                    If (Not row.IsAngleUpperDeviationNull()) Then testStepChamfer.Angle.Deviation.UpperDeviation = row.AngleUpperDeviation
                End If

                If (Not row.IsAngleTolPrecisionNull()) Then testStepChamfer.Angle.Deviation.Precision = CType(row.AngleTolPrecision, Integer)

                ' The reference unit is read even when no reference value is stored.
                If (Not row.IsAngleRefValueNull()) Then testStepChamfer.Angle.Deviation.ReferenceValue = row.AngleRefValue
                If (Not row.IsAngleRefUnitNull()) Then testStepChamfer.Angle.Deviation.ReferenceUnit = Unit.GetByUnit(row.AngleRefUnit)

                project.TestSteps.Add(testStepChamfer)
            Next

            'TestStepGeometricTolerance laden
            For Each row As ProjectDataStore.TestStepGeometricToleranceRow In projectStore.TestStepGeometricTolerance

                ' Each geometric tolerance field is set only when its column is present; the rest
                ' keep the values the new step starts with.
                Dim testStepGeometricTolerance = New TestStepGeometricTolerance()
                If (Not row.IsNumberNull()) Then testStepGeometricTolerance.Number = row.Number
                If (Not row.IsMultiValueNull()) Then testStepGeometricTolerance.MultiValue = row.MultiValue
                If (Not row.IsNameNull()) Then testStepGeometricTolerance.Name = row.Name
                If (Not row.IsTextNull()) Then testStepGeometricTolerance.Text = row.Text
                If (Not row.IsStampPositionXNull() AndAlso Not row.IsStampPositionYNull()) Then testStepGeometricTolerance.StampPosition = New PointD(row.StampPositionX, row.StampPositionY)
                If (Not row.IsStampAngleNull()) Then testStepGeometricTolerance.StampAngle = row.StampAngle
                If (Not row.IsOverwriteStampAngleNull()) Then testStepGeometricTolerance.OverwriteStampAngle = row.OverwriteStampAngle
                If (Not row.IsPageNull()) Then testStepGeometricTolerance.Page = row.Page

                If (Not row.IsSymbolNull()) Then testStepGeometricTolerance.Symbol = row.Symbol
                If (Not row.IsTolerance1Null()) Then testStepGeometricTolerance.Tolerance1 = row.Tolerance1
                If (Not row.IsTolerance2Null()) Then testStepGeometricTolerance.Tolerance2 = row.Tolerance2
                If (Not row.IsDatum1Null()) Then testStepGeometricTolerance.Datum1 = row.Datum1
                If (Not row.IsDatum2Null()) Then testStepGeometricTolerance.Datum2 = row.Datum2
                If (Not row.IsDatum3Null()) Then testStepGeometricTolerance.Datum3 = row.Datum3
                If (Not row.IsNotesNull()) Then testStepGeometricTolerance.Notes = row.Notes

                project.TestSteps.Add(testStepGeometricTolerance)

            Next

            'TestStepSurface laden
            For Each row As ProjectDataStore.TestStepSurfaceRow In projectStore.TestStepSurface
                ' Surface type and direction are cast from their stored integers without checking
                ' that the code is defined.
                Dim testStepSurface = New TestStepSurface()
                If (Not row.IsNumberNull()) Then testStepSurface.Number = row.Number
                If (Not row.IsMultiValueNull()) Then testStepSurface.MultiValue = row.MultiValue
                If (Not row.IsNameNull()) Then testStepSurface.Name = row.Name
                If (Not row.IsTextNull()) Then testStepSurface.Text = row.Text
                If (Not row.IsStampPositionXNull() AndAlso Not row.IsStampPositionYNull()) Then testStepSurface.StampPosition = New PointD(row.StampPositionX, row.StampPositionY)
                If (Not row.IsStampAngleNull()) Then testStepSurface.StampAngle = row.StampAngle
                If (Not row.IsOverwriteStampAngleNull()) Then testStepSurface.OverwriteStampAngle = row.OverwriteStampAngle
                If (Not row.IsPageNull()) Then testStepSurface.Page = row.Page

                If (Not row.IsSurfaceTypeNull()) Then testStepSurface.SurfaceType = CType(row.SurfaceType, EnumSurfaceType)
                If (Not row.IsRoughnessValue1Null()) Then testStepSurface.RoughnessValue1 = row.RoughnessValue1
                If (Not row.IsRoughnessValue2Null()) Then testStepSurface.RoughnessValue2 = row.RoughnessValue2
                If (Not row.IsProcessNoteNull()) Then testStepSurface.ProcessNote = row.ProcessNote
                If (Not row.IsMachineAllowanceNull()) Then testStepSurface.MachineAllowance = row.MachineAllowance
                If (Not row.IsDirectionNull()) Then testStepSurface.Direction = CType(row.Direction, EnumSurfaceDirection)

                project.TestSteps.Add(testStepSurface)
            Next

            'TestStepValue laden
            For Each row As ProjectDataStore.TestStepValueRow In projectStore.TestStepValue
                ' No Text column is read for value steps, matching the save, which writes none.
                Dim testStepValue = New TestStepValue()
                If (Not row.IsNumberNull()) Then testStepValue.Number = row.Number
                If (Not row.IsMultiValueNull()) Then testStepValue.MultiValue = row.MultiValue
                If (Not row.IsNameNull()) Then testStepValue.Name = row.Name
                If (Not row.IsStampPositionXNull() AndAlso Not row.IsStampPositionYNull()) Then testStepValue.StampPosition = New PointD(row.StampPositionX, row.StampPositionY)
                If (Not row.IsStampAngleNull()) Then testStepValue.StampAngle = row.StampAngle
                If (Not row.IsOverwriteStampAngleNull()) Then testStepValue.OverwriteStampAngle = row.OverwriteStampAngle
                If (Not row.IsPageNull()) Then testStepValue.Page = row.Page

                If (Not row.IsNominalValueNull()) Then testStepValue.NominalValue = row.NominalValue
                If (Not row.IsUnitNull()) Then testStepValue.Unit = row.Unit
                If (Not row.IsPrecisionNull()) Then testStepValue.Precision = row.Precision

                project.TestSteps.Add(testStepValue)
            Next

            'TestStepText laden
            For Each row As ProjectDataStore.TestStepTextRow In projectStore.TestStepText

                ' The text is the only field beyond the shared base fields.
                Dim testStepText = New TestStepText()
                If (Not row.IsNumberNull()) Then testStepText.Number = row.Number
                If (Not row.IsMultiValueNull()) Then testStepText.MultiValue = row.MultiValue
                If (Not row.IsNameNull()) Then testStepText.Name = row.Name
                If (Not row.IsStampPositionXNull() AndAlso Not row.IsStampPositionYNull()) Then testStepText.StampPosition = New PointD(row.StampPositionX, row.StampPositionY)
                If (Not row.IsStampAngleNull()) Then testStepText.StampAngle = row.StampAngle
                If (Not row.IsOverwriteStampAngleNull()) Then testStepText.OverwriteStampAngle = row.OverwriteStampAngle
                If (Not row.IsPageNull()) Then testStepText.Page = row.Page

                If (Not row.IsTextNull()) Then testStepText.Text = row.Text

                project.TestSteps.Add(testStepText)
            Next

            'TestStepHoleSimple laden
            For Each row As ProjectDataStore.TestStepHoleSimpleRow In projectStore.TestStepHoleSimple
                ' The simple hole reads its single value after the shared base fields.
                Dim testStepHoleSimple = New TestStepHoleSimple()
                If (Not row.IsNumberNull()) Then testStepHoleSimple.Number = row.Number
                If (Not row.IsMultiValueNull()) Then testStepHoleSimple.MultiValue = row.MultiValue
                If (Not row.IsNameNull()) Then testStepHoleSimple.Name = row.Name
                If (Not row.IsTextNull()) Then testStepHoleSimple.Text = row.Text
                If (Not row.IsStampPositionXNull() AndAlso Not row.IsStampPositionYNull()) Then testStepHoleSimple.StampPosition = New PointD(row.StampPositionX, row.StampPositionY)
                If (Not row.IsStampAngleNull()) Then testStepHoleSimple.StampAngle = row.StampAngle
                If (Not row.IsOverwriteStampAngleNull()) Then testStepHoleSimple.OverwriteStampAngle = row.OverwriteStampAngle
                If (Not row.IsPageNull()) Then testStepHoleSimple.Page = row.Page

                If (Not row.IsValueNull()) Then testStepHoleSimple.Value = row.Value

                project.TestSteps.Add(testStepHoleSimple)
            Next

            'TestStepHole
            For Each row As ProjectDataStore.TestStepHoleRow In projectStore.TestStepHole
                ' Each hole measurement below is set field by field onto the objects the new
                ' TestStepHole already holds, rather than through a fresh Deviation as for
                ' dimensions and chamfers.
                Dim testStepHole = New TestStepHole()
                If (Not row.IsNumberNull()) Then testStepHole.Number = row.Number
                If (Not row.IsMultiValueNull()) Then testStepHole.MultiValue = row.MultiValue
                If (Not row.IsNameNull()) Then testStepHole.Name = row.Name
                If (Not row.IsTextNull()) Then testStepHole.Text = row.Text
                If (Not row.IsStampPositionXNull() AndAlso Not row.IsStampPositionYNull()) Then testStepHole.StampPosition = New PointD(row.StampPositionX, row.StampPositionY)
                If (Not row.IsStampAngleNull()) Then testStepHole.StampAngle = row.StampAngle
                If (Not row.IsOverwriteStampAngleNull()) Then testStepHole.OverwriteStampAngle = row.OverwriteStampAngle
                If (Not row.IsPageNull()) Then testStepHole.Page = row.Page

                ' Each enum is cast from its stored integer only when present; a missing column
                ' leaves the step's initial value.
                If (Not row.IsDrillTypeNull()) Then testStepHole.DrillType = CType(row.DrillType, EnumDrillType)
                If (Not row.IsHoleTypeNull()) Then testStepHole.HoleType = CType(row.HoleType, EnumHoleType)
                If (Not row.IsTerminationTypeNull()) Then testStepHole.TerminationType = CType(row.TerminationType, EnumHoleTerminationType)
                If (Not row.IsDrillPointTypeNull()) Then testStepHole.DrillPointType = CType(row.DrillPointType, EnumDrillPointType)
                If (Not row.IsThreadFullDepthNull()) Then testStepHole.ThreadFullDepth = CType(row.ThreadFullDepth, EnumThreadFullDepthType)

                If (Not row.IsDrillPointAngleNull()) Then
                    testStepHole.DrillPointAngle.Value = row.DrillPointAngle
                End If

                If (Not row.IsDrillPointAngleDeviationTypeNull()) Then
                    testStepHole.DrillPointAngle.Deviation.DeviationType = CType(row.DrillPointAngleDeviationType, EnumDeviationType)
                End If

                If (Not row.IsDrillPointAngleISONull()) Then
                    testStepHole.DrillPointAngle.Deviation.ISODeviation = row.DrillPointAngleISO
                End If

                If (Not row.IsDrillPointAngleLowerNull()) Then
                    testStepHole.DrillPointAngle.Deviation.LowerDeviation = row.DrillPointAngleLower
                End If

                If (Not row.IsDrillPointAngleUpperNull()) Then
                    testStepHole.DrillPointAngle.Deviation.UpperDeviation = row.DrillPointAngleUpper
                End If

                If (Not row.IsDrillPointAnglePrecisionNull()) Then
                    testStepHole.DrillPointAngle.Precision = row.DrillPointAnglePrecision
                End If

                If (Not row.IsDrillPointAngleTolPrecisionNull()) Then
                    testStepHole.DrillPointAngle.Deviation.Precision = row.DrillPointAngleTolPrecision
                End If

                ' The default angle unit is assigned first, so a row without a unit column still
                ' ends with a defined unit; a stored unit replaces it.
                testStepHole.DrillPointAngle.Unit = Unit.DefaultAngleUnit
                If (Not row.IsDrillPointAngleUnitNull()) Then
                    testStepHole.DrillPointAngle.Unit = Unit.GetByUnit(row.DrillPointAngleUnit)
                End If

                If (Not row.IsDrillPointAngleRefValueNull()) Then
                    testStepHole.DrillPointAngle.Deviation.ReferenceValue = row.DrillPointAngleRefValue
                End If

                If (Not row.IsDrillPointAngleRefUnitNull()) Then
                    testStepHole.DrillPointAngle.Deviation.ReferenceUnit = Unit.GetByUnit(row.DrillPointAngleRefUnit)
                End If

                ' Fastener data and thread are read whenever their columns are present, without
                ' checking the hole type that decided which was saved.
                If (Not row.IsFastenerDataNull()) Then
                    testStepHole.FastenerData = FastenerData.DeserializeFromString(row.FastenerData)
                End If

                If (Not row.IsThreadNull()) Then
                    ' The thread list is fetched again for each hole row; an id with no matching
                    ' thread leaves Thread as Nothing.
                    testStepHole.Thread = Standards.Calculator.GetThreads().FirstOrDefault(Function(t) t.Id.Equals(row.Thread, StringComparison.OrdinalIgnoreCase))
                End If

                If (Not row.IsCenterHoleDepthNull()) Then
                    testStepHole.CenterHoleDepth.Value = row.CenterHoleDepth
                End If

                If (Not row.IsCenterHoleDepthDeviationTypeNull()) Then
                    testStepHole.CenterHoleDepth.Deviation.DeviationType = CType(row.CenterHoleDepthDeviationType, EnumDeviationType)
                End If

                If (Not row.IsCenterHoleDepthISONull()) Then
                    testStepHole.CenterHoleDepth.Deviation.ISODeviation = row.CenterHoleDepthISO
                End If

                If (Not row.IsCenterHoleDepthLowerNull()) Then
                    testStepHole.CenterHoleDepth.Deviation.LowerDeviation = row.CenterHoleDepthLower
                End If

                If (Not row.IsCenterHoleDepthUpperNull()) Then
                    testStepHole.CenterHoleDepth.Deviation.UpperDeviation = row.CenterHoleDepthUpper
                End If

                If (Not row.IsCenterHoleDepthPrecisionNull()) Then
                    testStepHole.CenterHoleDepth.Precision = row.CenterHoleDepthPrecision
                End If

                If (Not row.IsCenterHoleDepthTolPrecisionNull()) Then
                    testStepHole.CenterHoleDepth.Deviation.Precision = row.CenterHoleDepthTolPrecision
                End If

                ' Depths and diameters default to the length unit, angles to the angle unit,
                ' before any stored unit replaces them.
                testStepHole.CenterHoleDepth.Unit = Unit.DefaultLengthUnit
                If (Not row.IsCenterHoleDepthUnitNull()) Then
                    testStepHole.CenterHoleDepth.Unit = Unit.GetByUnit(row.CenterHoleDepthUnit)
                End If

                If (Not row.IsCenterHoleDiameterNull()) Then
                    testStepHole.CenterHoleDiameter.Value = row.CenterHoleDiameter
                End If

                If (Not row.IsCenterHoleDiameterDeviationTypeNull()) Then
                    testStepHole.CenterHoleDiameter.Deviation.DeviationType = CType(row.CenterHoleDiameterDeviationType, EnumDeviationType)
                End If

                If (Not row.IsCenterHoleDiameterISONull()) Then
                    testStepHole.CenterHoleDiameter.Deviation.ISODeviation = row.CenterHoleDiameterISO
                End If

                If (Not row.IsCenterHoleDiameterLowerNull()) Then
                    testStepHole.CenterHoleDiameter.Deviation.LowerDeviation = row.CenterHoleDiameterLower
                End If

                If (Not row.IsCenterHoleDiameterUpperNull()) Then
                    testStepHole.CenterHoleDiameter.Deviation.UpperDeviation = row.CenterHoleDiameterUpper
                End If

                If (Not row.IsCenterHoleDiameterPrecisionNull()) Then
                    testStepHole.CenterHoleDiameter.Precision = row.CenterHoleDiameterPrecision
                End If

                If (Not row.IsCenterHoleDiameterTolPrecisionNull()) Then
                    testStepHole.CenterHoleDiameter.Deviation.Precision = row.CenterHoleDiameterTolPrecision
                End If

                testStepHole.CenterHoleDiameter.Unit = Unit.DefaultLengthUnit
                If (Not row.IsCenterHoleDiameterUnitNull()) Then
                    testStepHole.CenterHoleDiameter.Unit = Unit.GetByUnit(row.CenterHoleDiameterUnit)
                End If

                If (Not row.IsThreadDepthNull()) Then
                    testStepHole.ThreadDepth.Value = row.ThreadDepth
                End If

                If (Not row.IsThreadDepthDeviationTypeNull()) Then
                    testStepHole.ThreadDepth.Deviation.DeviationType = CType(row.ThreadDepthDeviationType, EnumDeviationType)
                End If

                If (Not row.IsThreadDepthISONull()) Then
                    testStepHole.ThreadDepth.Deviation.ISODeviation = row.ThreadDepthISO
                End If

                If (Not row.IsThreadDepthLowerNull()) Then
                    testStepHole.ThreadDepth.Deviation.LowerDeviation = row.ThreadDepthLower
                End If

                If (Not row.IsThreadDepthUpperNull()) Then
                    testStepHole.ThreadDepth.Deviation.UpperDeviation = row.ThreadDepthUpper
                End If

                If (Not row.IsThreadDepthPrecisionNull()) Then
                    testStepHole.ThreadDepth.Precision = row.ThreadDepthPrecision
                End If

                If (Not row.IsThreadDepthTolPrecisionNull()) Then
                    testStepHole.ThreadDepth.Deviation.Precision = row.ThreadDepthTolPrecision
                End If

                testStepHole.ThreadDepth.Unit = Unit.DefaultLengthUnit
                If (Not row.IsThreadDepthUnitNull()) Then
                    testStepHole.ThreadDepth.Unit = Unit.GetByUnit(row.ThreadDepthUnit)
                End If

                If (Not row.IsCountersunkHeadDiameterNull()) Then
                    ' The countersunk head diameter follows the same per-field pattern, with no
                    ' reference value.
                    testStepHole.CountersunkHeadDiameter.Value = row.CountersunkHeadDiameter
                End If

                If (Not row.IsCountersunkHeadDiameterDeviationTypeNull()) Then
                    testStepHole.CountersunkHeadDiameter.Deviation.DeviationType = CType(row.CountersunkHeadDiameterDeviationType, EnumDeviationType)
                End If

                If (Not row.IsCountersunkHeadDiameterISONull()) Then
                    testStepHole.CountersunkHeadDiameter.Deviation.ISODeviation = row.CountersunkHeadDiameterISO
                End If

                If (Not row.IsCountersunkHeadDiameterLowerNull()) Then
                    testStepHole.CountersunkHeadDiameter.Deviation.LowerDeviation = row.CountersunkHeadDiameterLower
                End If

                If (Not row.IsCountersunkHeadDiameterUpperNull()) Then
                    testStepHole.CountersunkHeadDiameter.Deviation.UpperDeviation = row.CountersunkHeadDiameterUpper
                End If

                If (Not row.IsCountersunkHeadDiameterPrecisionNull()) Then
                    testStepHole.CountersunkHeadDiameter.Precision = row.CountersunkHeadDiameterPrecision
                End If

                If (Not row.IsCountersunkHeadDiameterTolPrecisionNull()) Then
                    testStepHole.CountersunkHeadDiameter.Deviation.Precision = row.CountersunkHeadDiameterTolPrecision
                End If

                testStepHole.CountersunkHeadDiameter.Unit = Unit.DefaultLengthUnit
                If (Not row.IsCountersunkHeadDiameterUnitNull()) Then
                    testStepHole.CountersunkHeadDiameter.Unit = Unit.GetByUnit(row.CountersunkHeadDiameterUnit)
                End If

                If (Not row.IsCountersunkHeadDepthNull()) Then
                    testStepHole.CountersunkHeadDepth.Value = row.CountersunkHeadDepth
                End If

                If (Not row.IsCountersunkHeadDepthDeviationTypeNull()) Then
                    testStepHole.CountersunkHeadDepth.Deviation.DeviationType = CType(row.CountersunkHeadDepthDeviationType, EnumDeviationType)
                End If

                If (Not row.IsCountersunkHeadDepthISONull()) Then
                    testStepHole.CountersunkHeadDepth.Deviation.ISODeviation = row.CountersunkHeadDepthISO
                End If

                If (Not row.IsCountersunkHeadDepthLowerNull()) Then
                    testStepHole.CountersunkHeadDepth.Deviation.LowerDeviation = row.CountersunkHeadDepthLower
                End If

                If (Not row.IsCountersunkHeadDepthUpperNull()) Then
                    testStepHole.CountersunkHeadDepth.Deviation.UpperDeviation = row.CountersunkHeadDepthUpper
                End If

                If (Not row.IsCountersunkHeadDepthPrecisionNull()) Then
                    testStepHole.CountersunkHeadDepth.Precision = row.CountersunkHeadDepthPrecision
                End If

                If (Not row.IsCountersunkHeadDepthTolPrecisionNull()) Then
                    testStepHole.CountersunkHeadDepth.Deviation.Precision = row.CountersunkHeadDepthTolPrecision
                End If

                testStepHole.CountersunkHeadDepth.Unit = Unit.DefaultLengthUnit
                If (Not row.IsCountersunkHeadDepthUnitNull()) Then
                    testStepHole.CountersunkHeadDepth.Unit = Unit.GetByUnit(row.CountersunkHeadDepthUnit)
                End If

                If (Not row.IsCountersunkHeadAngleNull()) Then
                    testStepHole.CountersunkHeadAngle.Value = row.CountersunkHeadAngle
                End If

                If (Not row.IsCountersunkHeadAngleDeviationTypeNull()) Then
                    testStepHole.CountersunkHeadAngle.Deviation.DeviationType = CType(row.CountersunkHeadAngleDeviationType, EnumDeviationType)
                End If

                If (Not row.IsCountersunkHeadAngleISONull()) Then
                    testStepHole.CountersunkHeadAngle.Deviation.ISODeviation = row.CountersunkHeadAngleISO
                End If

                If (Not row.IsCountersunkHeadAngleLowerNull()) Then
                    testStepHole.CountersunkHeadAngle.Deviation.LowerDeviation = row.CountersunkHeadAngleLower
                End If

                If (Not row.IsCountersunkHeadAngleUpperNull()) Then
                    testStepHole.CountersunkHeadAngle.Deviation.UpperDeviation = row.CountersunkHeadAngleUpper
                End If

                If (Not row.IsCountersunkHeadAnglePrecisionNull()) Then
                    testStepHole.CountersunkHeadAngle.Precision = row.CountersunkHeadAnglePrecision
                End If

                If (Not row.IsCountersunkHeadAngleTolPrecisionNull()) Then
                    testStepHole.CountersunkHeadAngle.Deviation.Precision = row.CountersunkHeadAngleTolPrecision
                End If

                ' The countersunk head angle, like the drill point angle, defaults to the angle
                ' unit and also reads a reference value and unit.
                testStepHole.CountersunkHeadAngle.Unit = Unit.DefaultAngleUnit
                If (Not row.IsCountersunkHeadAngleUnitNull()) Then
                    testStepHole.CountersunkHeadAngle.Unit = Unit.GetByUnit(row.CountersunkHeadAngleUnit)
                End If

                If (Not row.IsCountersunkHeadAngleRefValueNull()) Then
                    testStepHole.CountersunkHeadAngle.Deviation.ReferenceValue = row.CountersunkHeadAngleRefValue
                End If

                If (Not row.IsCountersunkHeadAngleRefUnitNull()) Then
                    testStepHole.CountersunkHeadAngle.Deviation.ReferenceUnit = Unit.GetByUnit(row.CountersunkHeadAngleRefUnit)
                End If

                project.TestSteps.Add(testStepHole)
            Next

        End Sub

        ''' <summary>
        ''' Attaches stored property rows to each loaded step by Number, then adds a default
        ''' property for every applicable definition the step still lacks.
        ''' </summary>
        Private Sub LoadProperties(project As Project, projectStore As ProjectDataStore)
            'PropertyValues laden
            For Each testStep As TestStepBase In project.TestSteps
                ' Collects the definitions restored from rows so that the default pass below skips
                ' them.
                Dim usedDefinitions = New List(Of PropertyDefinition)()
                ' The property rows are filtered again for every step, so the work grows with
                ' steps times rows.
                For Each row As ProjectDataStore.PropertyValuesRow In projectStore.PropertyValues.Where(Function(r) r.Number = testStep.Number)
                    If (Not row.IsDefinitionIdNull()) Then

                        ' Rows are matched to definitions by Id; a row whose definition is no
                        ' longer configured is dropped.
                        Dim propertyDefinition = mPropertySettingsHandler.PropertyDefinitions.FirstOrDefault(Function(d) d.Id = row.DefinitionId)
                        If (propertyDefinition IsNot Nothing) Then

                            usedDefinitions.Add(propertyDefinition)

                            ' The property is added to the step before its values are assigned
                            ' from the row.
                            Dim property_ = New TestStepProperty(propertyDefinition)
                            testStep.PropertyValues.Add(property_)

                            If (Not row.IsValueBooleanNull()) Then property_.ValueBoolean = row.ValueBoolean
                            If (Not row.IsValueDoubleNull()) Then property_.ValueDouble = row.ValueDouble
                            If (Not row.IsValueIntegerNull()) Then property_.ValueInteger = row.ValueInteger
                            ' A stored list id picks the matching entry; an id with no entry
                            ' leaves ValueList as Nothing.
                            If (Not row.IsValueListNull()) Then
                                property_.ValueList = propertyDefinition.ListValues.FirstOrDefault(Function(v) v.Id = CDbl(row.ValueList))
                            Else
                                ' Without a stored list id, the definition's undefined entry is
                                ' chosen, or Nothing if the definition has none.
                                property_.ValueList = propertyDefinition.ListValues.FirstOrDefault(Function(v) v.IsUndefinedValue)
                            End If
                            If (Not row.IsValueTextNull()) Then property_.ValueText = row.ValueText
                        End If

                    Else
                        'Keine Properties definiert
                    End If
                Next

                'Nicht gesetzte Werte ergänzen (mit Defaultwerten)
                Dim notSetPropertyDefinitions = mPropertySettingsHandler.PropertyDefinitions.
                                                Where(Function(d) d.TestStepType = EnumTestStepType.Undefined OrElse d.TestStepType = testStep.TestStepType).ToList().
                                                Except(usedDefinitions).ToList()
                ' Defaults cover definitions whose TestStepType is Undefined or equals the step's
                ' type, minus those already loaded. With three such definitions and one stored row
                ' for a step, the other two are added here with their initial values.
                For Each propertyDefinition In notSetPropertyDefinitions
                    Dim property_ = New TestStepProperty(propertyDefinition)
                    ' Only list properties get an explicit default, the definition's undefined
                    ' entry; the other types keep the values a new TestStepProperty starts with.
                    If propertyDefinition.PropertyType = EnumPropertyType.List Then property_.ValueList = propertyDefinition.ListValues.FirstOrDefault(Function(v) v.IsUndefinedValue)
                    testStep.PropertyValues.Add(property_)
                Next
            Next
        End Sub

#End Region
    End Class
End Namespace
