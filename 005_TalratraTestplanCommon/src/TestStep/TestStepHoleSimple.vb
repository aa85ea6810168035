' Models a simple hole test step whose only own data is a free text Value, tagged in the
' HoleSimple group, with its dimension type fixed at Other. Update copies Value alone, and Copy
' runs the inherited copy overload and then copies Value.
Imports Talratra.Testplan.Common.Export

Namespace Talratra.Testplan.Common.TestStep
    <ExportType("HoleSimple", "ExportType_HoleSimple")>
    Public Class TestStepHoleSimple
        Inherits TestStepBase

        Private _Value As String
        ''' <summary>
        ''' No setter and no other assignment exist, so every instance reports Other.
        ''' </summary>
        Private _DimensionType As EnumDimensionType = EnumDimensionType.Other

        Public Sub New()
        End Sub

        <ExportValue("{E3B83996-B5A9-447E-AB17-E1C0AD19E32B}", "", "ExportValue_TestStepType", "{tt}", GetType(TestStepTypeTranslator))>
        Public Overrides ReadOnly Property TestStepType As EnumTestStepType
            Get
                Return EnumTestStepType.HoleSimple
            End Get
        End Property

        <ExportValue("{7E59381F-2655-4A91-B124-34BB0A0BD376}", "HoleSimple", "ExportValue_HoleSimple_Value", "{v}")>
        Public Property Value As String
            Get
                Return Me._Value
            End Get
            Set(ByVal value As String)
                Me._Value = value
            End Set
        End Property

        <ExportValue("{79BCC9E9-5CC0-4D6D-BF35-B0D6F68951F5}", "HoleSimple", "ExportValue_HoleSimple_DimensionType", "{dt}", GetType(DimensionTypeTranslator))>
        Public ReadOnly Property DimensionType As EnumDimensionType
            Get
                Return Me._DimensionType
            End Get
        End Property

        Public Overrides Sub Update(ByVal sourceTestStep As TestStepBase)
            ' CType throws InvalidCastException when the source is not a TestStepHoleSimple.
            Dim xStepAsHoleSimple = CType(sourceTestStep, TestStepHoleSimple)

            Me.Value = xStepAsHoleSimple.Value
        End Sub

        Public Overrides Function Copy() As TestStepBase
            Dim xNewTestStep As New TestStepHoleSimple

            ' The inherited copy runs before Value is set on the new step.
            Me.Copy(xNewTestStep)

            xNewTestStep.Value = Me.Value

            Return xNewTestStep
        End Function

        Public Overrides Function ToString() As String
            ' Number "3" with Name "Bore" gives "3 - Bore"; an empty or Nothing Name leaves only
            ' "3".
            Dim xText As String = Me.Number

            If Me.Name <> "" Then
                xText += " - " & Me.Name
            End If

            Return xText
        End Function
    End Class
End Namespace
