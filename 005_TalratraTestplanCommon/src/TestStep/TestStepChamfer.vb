' Models a chamfer test step that holds a nominal distance and a nominal angle, each with its own
' deviation, plus a pattern export object bound to the step. The second argument of each
' ExportValueComplex attribute on the properties names one of the three ExportType groups:
' Distance, Angle or Simple. The constructor sets the defaults. Update pulls the values of another
' chamfer step into this step's existing value objects, and Copy builds a new step and fills it
' the same way.
Imports Talratra.Testplan.Common.JALNENOR
Imports Talratra.Testplan.Common.Export

Namespace Talratra.Testplan.Common.TestStep
    <ExportType("Distance", "ExportType_Chamfer_Distance")>
    <ExportType("Angle", "ExportType_Chamfer_Angle")>
    <ExportType("Simple", "ExportType_Chamfer_Simple")>
    Public Class TestStepChamfer
        Inherits TestStepBase

        ''' <summary>
        ''' Created once in the constructor with this step as its argument and never reassigned, so
        ''' each chamfer step has its own instance.
        ''' </summary>
        Private _ChamferPatternExport As ChamferPatternExport

        Private _Distance As NominalValue
        Private _Angle As NominalValue

        Public Sub New()
            ' Both values start at zero. Distance is built with the Length dimension type and
            ' Angle with the Angle type, which the ValueType attributes below refer to.
            Me.Distance = New NominalValue(EnumDimensionType.Length) With {.Value = 0}
            Me.Angle = New NominalValue(EnumDimensionType.Angle) With {.Value = 0}

            MyBase.DimensionClass = CommonTolerances.EnumDimensionClass.BrokenEdges

            ' Both deviation precisions start at 2. This must run after the NominalValue objects
            ' above exist, because it sets members on them.
            Me.Distance.Deviation.Precision = 2
            Me.Angle.Deviation.Precision = 2

            ' Constructed last, after Distance and Angle are assigned, and handed this step
            ' itself.
            Me._ChamferPatternExport = New ChamferPatternExport(Me)
        End Sub

        <ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}", GetType(TestStepTypeTranslator))>
        Public Overrides ReadOnly Property TestStepType As EnumTestStepType
            Get
                Return EnumTestStepType.Chamfer
            End Get
        End Property

        ''' <summary>
        ''' The pattern export carries the Simple group; its Value and ValueType members are tagged
        ''' with the placeholders {v} and {dt}.
        ''' </summary>
        <ExportValueComplex("{CAD13BD7-F7FA-4CCA-B5D0-71B5EDF72616}", "Simple", "ExportValue_Chamfer_PatternValue", "Value", "{v}")>
        <ExportValueComplex("{8BB076CE-8F2C-4C68-8BA7-4A65225BEA8D}", "Simple", "ExportValue_DimensionType", "ValueType", "{dt}", GetType(DimensionTypeTranslator))>
        Public ReadOnly Property ChamferPatternExport As ChamferPatternExport
            Get
                Return Me._ChamferPatternExport
            End Get
        End Property

        ''' <summary>
        ''' Each attribute names the Distance group, a resource key, and a dotted member path into
        ''' the NominalValue, such as Deviation.Precision (the member the constructor sets to 2). It
        ''' then gives a placeholder and, for some members, a translator type.
        ''' </summary>
        <TestStepValue("{3DF6B4F3-1444-4068-A708-834A184B4285}", "TestStepValue_Chamfer_Distance")>
        <ExportValueComplex("{5F407EEA-FC3F-4999-B6F3-1CD7001905F2}", "Distance", "ExportValue_Chamfer_Distance", "Value", "{v}", GetType(NominalValueTranslatorExt))>
        <ExportValueComplex("{0969F083-96D5-406C-B718-6422450FCDA1}", "Distance", "ExportValue_Chamfer_Distance_LowerDeviation", "Deviation.LowerDeviation", "{ld}", GetType(DeviationTranslator))>
        <ExportValueComplex("{7621DFB7-5226-43E5-8C8C-103C1FFFE5C7}", "Distance", "ExportValue_Chamfer_Distance_UpperDeviation", "Deviation.UpperDeviation", "{ud}", GetType(DeviationTranslator))>
        <ExportValueComplex("{373D166C-0AC2-4765-97A8-C6B8236211C2}", "Distance", "ExportValue_Chamfer_Distance_ISO", "Deviation.ISODeviation", "{iso}")>
        <ExportValueComplex("{31CF3414-2458-45D3-9707-2BDC07286B9B}", "Distance", "ExportValue_Chamfer_Distance_DeviationType", "Deviation.DeviationType", "{det}", GetType(DeviationTypeTranslator))>
        <ExportValueComplex("{97403177-C268-4913-A52C-D1AB0BC8F8FA}", "Distance", "ExportValue_Chamfer_Distance_DeviationPrecision", "Deviation.Precision", "{dp}")>
        <ExportValueComplex("{870937B5-0EA4-4FF5-908D-575CFD6D3156}", "Distance", "ExportValue_Precision", "Precision", "{p}")>
        <ExportValueComplex("{E2FBA7E0-FA94-435D-8CC4-980DDBF4215F}", "Distance", "ExportValue_DimensionType", "ValueType", "{vt}", GetType(DimensionTypeTranslator))>
        <ExportValueComplex("{B0EEF6E7-7BA8-4D8D-BF6F-A14FFE52E589}", "Distance", "ExportValue_Chamfer_UnitSign", "Unit.Unit", "{us}")>
        <ExportValueComplex("{8CEEA341-83DF-4726-BD17-7AD2020AC9AA}", "Distance", "ExportValue_Chamfer_UnitText", "Unit.Text", "{ut}")>
        Public Property Distance As NominalValue
            Get
                Return Me._Distance
            End Get
            Set(ByVal value As NominalValue)
                Me._Distance = value
            End Set
        End Property

        ''' <summary>
        ''' Same layout as Distance, with its own identifiers and the Angle group. Its TestStepValue
        ''' attribute also passes two further names, AngleDeviation and AnglePrecision.
        ''' </summary>
        <TestStepValue("{B59321DA-92D6-4A61-BE57-9B46C1945227}", "TestStepValue_Chamfer_Angle", "AngleDeviation", "AnglePrecision")>
        <ExportValueComplex("{9AF3DC66-D24B-4CC9-910F-B87B700CBE75}", "Angle", "ExportValue_Chamfer_Angle", "Value", "{v}", GetType(NominalValueTranslatorExt))>
        <ExportValueComplex("{F8B94695-7D55-481B-B54C-A3024B9CBEA6}", "Angle", "ExportValue_Chamfer_Angle_LowerDeviation", "Deviation.LowerDeviation", "{ld}", GetType(DeviationTranslator))>
        <ExportValueComplex("{70F93A6D-D17A-4EF3-AD6C-30DB0A1FE3B3}", "Angle", "ExportValue_Chamfer_Angle_UpperDeviation", "Deviation.UpperDeviation", "{ud}", GetType(DeviationTranslator))>
        <ExportValueComplex("{723497B5-3FD1-4557-BFBF-7EAD0AA9C57B}", "Angle", "ExportValue_Chamfer_Angle_ISO", "Deviation.ISODeviation", "{iso}")>
        <ExportValueComplex("{EFCCCD0A-C1C3-4D48-A3D5-09699C609D97}", "Angle", "ExportValue_Chamfer_Angle_DeviationType", "Deviation.DeviationType", "{det}", GetType(DeviationTypeTranslator))>
        <ExportValueComplex("{7D32E021-A722-4039-843A-8A13865889BF}", "Angle", "ExportValue_Chamfer_Angle_DeviationPrecision", "Deviation.Precision", "{dp}")>
        <ExportValueComplex("{06EBB846-D156-4105-B7B2-8595E4428D5A}", "Angle", "ExportValue_Precision", "Precision", "{p}")>
        <ExportValueComplex("{E208C5DF-5CC7-42E5-B0C6-E76D2437CB8E}", "Angle", "ExportValue_DimensionType", "ValueType", "{vt}", GetType(DimensionTypeTranslator))>
        <ExportValueComplex("{E6C7D328-8641-4B92-9C53-F9630194A839}", "Angle", "ExportValue_Chamfer_UnitSign", "Unit.Unit", "{us}")>
        <ExportValueComplex("{D0B0E84B-9618-4DBF-9078-B02C3CFBC03B}", "Angle", "ExportValue_Chamfer_UnitText", "Unit.Text", "{ut}")>
        Public Property Angle As NominalValue
            Get
                Return Me._Angle
            End Get
            Set(ByVal value As NominalValue)
                Me._Angle = value
            End Set
        End Property

        Public Overrides Sub Update(ByVal sourceTestStep As TestStepBase)
            ' CType throws InvalidCastException when the source is another kind of step, so only a
            ' chamfer step may be passed.
            Dim xStepAsChamfer = CType(sourceTestStep, TestStepChamfer)

            ' CopyTo gets this step's own Distance and Angle objects as its target, so those
            ' references stay in place instead of being replaced by the source's objects.
            xStepAsChamfer.Distance.CopyTo(Me.Distance)
            xStepAsChamfer.Angle.CopyTo(Me.Angle)
        End Sub

        Public Overrides Function Copy() As TestStepBase

            ' The constructor already gives the new step its own Distance, Angle and pattern
            ' export, so the copy shares none of these objects with this step.
            Dim xNewTestStep As New TestStepChamfer

            ' The inherited Copy overload that takes a target runs first, before the chamfer
            ' values are copied.
            Me.Copy(xNewTestStep)

            Me.Distance.CopyTo(xNewTestStep.Distance)
            Me.Angle.CopyTo(xNewTestStep.Angle)

            Return xNewTestStep

        End Function

        Public Overrides Function ToString() As String
            ' Builds "Number - Name", or just Number when Name is empty or Nothing, because VB's
            ' <> treats Nothing as an empty string. For example, Number "12" with Name "Edge A"
            ' gives "12 - Edge A".
            Dim xText As String = Me.Number

            If Me.Name <> "" Then
                xText += " - " & Me.Name
            End If

            Return xText
        End Function
    End Class
End Namespace
