Imports Talratra.Testplan.Common.Export

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' A measured dimension. The group key "Dimension" must match the group argument of every
    ''' ExportValueComplex below.
    ''' </summary>
    <ExportType("Dimension", "ExportType_Dimension")>
    Public Class TestStepDimension
        Inherits TestStepBase

        ''' <summary>
        ''' Dimensions start in the length dimension class.
        ''' </summary>
        Public Sub New()
            ' The class starts as Length, the same type that NominalValue below is created with.
            DimensionClass = CommonTolerances.EnumDimensionClass.Length
        End Sub

        ''' <summary>
        ''' The step type is exported through TestStepTypeTranslator; this step always reports
        ''' Dimension.
        ''' </summary>
        <ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}", GetType(TestStepTypeTranslator))>
        Public Overrides ReadOnly Property TestStepType As EnumTestStepType
            Get
                ' This value is fixed for the class and does not depend on any stored state.
                Return EnumTestStepType.Dimension
            End Get
        End Property

        ''' <summary>
        ''' Ten Dimension-group values are exported from this one property. The entries for the ISO
        ''' deviation, the deviation precision, the precision and the two unit entries name no
        ''' translator type.
        ''' </summary>
        <ExportValueComplex("{C41209CE-B261-48AE-896F-1C8EB2F47378}", "Dimension", "ExportValue_Dimension_NominalValue", "Value", "{v}", GetType(NominalValueTranslatorExt))>
        <ExportValueComplex("{E1AA6CD2-1709-4970-B916-29A7B48BC213}", "Dimension", "ExportValue_Dimension_NominalValue_LowerDeviation", "Deviation.LowerDeviation", "{ld}", GetType(DeviationTranslator))>
        <ExportValueComplex("{6C162D95-86EA-4677-AB02-699104FA590D}", "Dimension", "ExportValue_Dimension_NominalValue_UpperDeviation", "Deviation.UpperDeviation", "{ud}", GetType(DeviationTranslator))>
        <ExportValueComplex("{2AA92F3F-C764-49A4-83B0-64262E7DAF7C}", "Dimension", "ExportValue_Dimension_NominalValue_ISO", "Deviation.ISODeviation", "{iso}")>
        <ExportValueComplex("{514936F6-1022-4890-AD1C-5CB66A863FE6}", "Dimension", "ExportValue_Dimension_NominalValue_DeviationType", "Deviation.DeviationType", "{det}", GetType(DeviationTypeTranslator))>
        <ExportValueComplex("{D41840B5-2A1B-4CE1-AA35-655099091A3C}", "Dimension", "ExportValue_Dimension_NominalValue_DeviationPrecision", "Deviation.Precision", "{dp}")>
        <ExportValueComplex("{E92668BE-EC37-4621-B8FF-B9F37018A27C}", "Dimension", "ExportValue_Dimension_Precision", "Precision", "{p}")>
        <ExportValueComplex("{956D3DAF-59AD-4DBA-8AED-328DF18ED785}", "Dimension", "ExportValue_Dimension_DimensionType", "ValueType", "{vt}", GetType(DimensionTypeTranslator))>
        <ExportValueComplex("{E7A7727B-BA5E-49DE-8B54-25363A423768}", "Dimension", "ExportValue_Dimension_UnitSign", "Unit.Unit", "{us}")>
        <ExportValueComplex("{9B9AD49F-A206-45A9-8022-126DDCB802AB}", "Dimension", "ExportValue_Dimension_UnitText", "Unit.Text", "{ut}")>
        Public ReadOnly Property NominalValue As New NominalValue(EnumDimensionType.Length)

        ''' <summary>
        ''' The source must be a TestStepDimension. Its values are copied into this step's own
        ''' NominalValue.
        ''' </summary>
        Public Overrides Sub Update(sourceTestStep As TestStepBase)
            ' Only Text and the nominal value are taken from the source. Number, Name and the
            ' other base fields of this step keep their current values.
            Text = sourceTestStep.Text
            ' The cast throws InvalidCastException when the source is another step kind. The
            ' values are copied into this step's existing NominalValue, so the two steps never
            ' share one object.
            CType(sourceTestStep, TestStepDimension).NominalValue.CopyTo(NominalValue)
        End Sub

        Public Overrides Function Copy() As TestStepBase
            ' A fresh step already holds its own NominalValue instance, which CopyTo fills below.
            Dim copyStep As New TestStepDimension
            ' This calls the Copy overload that takes the target step, not this parameterless
            ' function.
            Copy(copyStep)
            ' The nominal value is copied separately so the copy owns its values and later edits
            ' on either step stay apart.
            NominalValue.CopyTo(copyStep.NominalValue)
            Return copyStep
        End Function

        ''' <summary>
        ''' Number, plus " - Name" when Name is set.
        ''' </summary>
        Public Overrides Function ToString() As String
            ' With Number 12 and Name "Bore" the result is "12 - Bore". With an empty or Nothing
            ' Name it is just "12".
            If String.IsNullOrEmpty(Name) Then Return Number.ToString()
            Return Number.ToString() & " - " & Name
        End Function
    End Class
End Namespace
