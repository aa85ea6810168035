' Models a plain text test step whose content is tagged in the Text group with the TextTranslator
' type, and whose dimension type is fixed at Other. Update and Copy carry only the Text string on
' top of what the inherited copy overload handles.
Imports Talratra.Testplan.Common.Export

Namespace Talratra.Testplan.Common.TestStep
    <ExportType("Text", "ExportType_Text")>
    Public Class TestStepText
        Inherits TestStepBase

        Private _Text As String
        ''' <summary>
        ''' Never reassigned, so DimensionType reports Other on every instance.
        ''' </summary>
        Private _DimensionType As EnumDimensionType = EnumDimensionType.Other

        Public Sub New()

        End Sub

        <ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}", GetType(TestStepTypeTranslator))>
        Public Overrides ReadOnly Property TestStepType As EnumTestStepType
            Get
                Return EnumTestStepType.Text
            End Get
        End Property

        <ExportValue("{B59C5114-7314-4372-8763-88B16623B716}", "Text", "ExportValue_Text_Text", "{v}", GetType(TextTranslator))>
        Public Property Text As String
            Get
                Return Me._Text
            End Get
            Set(ByVal value As String)
                Me._Text = value
            End Set
        End Property

        <ExportValue("{AC772DF4-74D5-4F0D-908D-B5D39C425FFE}", "Text", "ExportValue_Text_DimensionType", "{dt}", GetType(DimensionTypeTranslator))>
        Public ReadOnly Property DimensionType As EnumDimensionType
            Get
                Return Me._DimensionType
            End Get
        End Property


        Public Overrides Sub Update(ByVal sourceTestStep As TestStepBase)
            ' CType throws InvalidCastException when the source is not a TestStepText.
            Dim xStepAsSurfaceRoughness = CType(sourceTestStep, TestStepText)

            Me.Text = xStepAsSurfaceRoughness.Text

        End Sub

        Public Overrides Function Copy() As TestStepBase

            Dim xNewTestStep As New TestStepText

            ' The inherited copy overload runs first; the Text string is then shared, which is
            ' harmless because strings are immutable.
            Me.Copy(xNewTestStep)

            xNewTestStep.Text = Me.Text


            Return xNewTestStep

        End Function

        Public Overrides Function ToString() As String
            ' Appends " - " and Name only when Name is not empty or Nothing. For example, Number
            ' "5" with Name "Note" gives "5 - Note".
            Dim xText As String = Me.Number

            If Me.Name <> "" Then
                xText += " - " & Me.Name
            End If

            Return xText
        End Function

    End Class
End Namespace
