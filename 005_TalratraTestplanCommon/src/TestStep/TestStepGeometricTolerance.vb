' Models a geometric tolerance test step as plain text fields: a symbol, two tolerances, three
' datums and notes, each tagged in the Gtol group with its own placeholder. The values are kept as
' strings exactly as given, with no parsing or checks. The dimension type is fixed at Other.
' Update takes the text fields from another geometric tolerance step, and Copy builds a new step
' through the inherited copy overload plus the same fields.
Imports Talratra.Testplan.Common.Export

Namespace Talratra.Testplan.Common.TestStep
    <ExportType("Gtol", "ExportType_GeometricTolerance")>
    Public Class TestStepGeometricTolerance
        Inherits TestStepBase

        Private _Symbol As String
        Private _Tolerance1 As String
        Private _Tolerance2 As String
        Private _Datum1 As String
        Private _Datum2 As String
        Private _Datum3 As String
        Private _Notes As String
        ''' <summary>
        ''' Nothing assigns this after initialization, so DimensionType reports Other on every
        ''' instance. For that reason Update and Copy have nothing to carry for it.
        ''' </summary>
        Private _DimensionType As EnumDimensionType = EnumDimensionType.Other

        ''' <summary>
        ''' Leaves every text field Nothing until it is set.
        ''' </summary>
        Public Sub New()

        End Sub

        <ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}", GetType(TestStepTypeTranslator))>
        Public Overrides ReadOnly Property TestStepType As EnumTestStepType
            Get
                Return EnumTestStepType.GeometricTolerance
            End Get
        End Property

        ''' <summary>
        ''' Each attribute in this class names the Gtol group, a resource key and a placeholder such
        ''' as {sy}. Only DimensionType adds a translator type.
        ''' </summary>
        <ExportValue("{CAB1707D-75CA-4206-A522-06BD848A94D5}", "Gtol", "ExportValue_GTol_Symbol", "{sy}")>
        Public Property Symbol As String
            Get
                Return Me._Symbol
            End Get
            Set(ByVal value As String)
                Me._Symbol = value
            End Set
        End Property
        <ExportValue("{41F6560C-DAE3-4CF4-B256-2D578B78C38F}", "Gtol", "ExportValue_GTol_Tolerance1", "{t1}")>
        Public Property Tolerance1 As String
            Get
                Return Me._Tolerance1
            End Get
            Set(ByVal value As String)
                Me._Tolerance1 = value
            End Set
        End Property
        <ExportValue("{6648C719-2B8F-45C9-95FE-D4E053FCB98E}", "Gtol", "ExportValue_GTol_Tolerance2", "{t2}")>
        Public Property Tolerance2 As String
            Get
                Return Me._Tolerance2
            End Get
            Set(ByVal value As String)
                Me._Tolerance2 = value
            End Set
        End Property
        <ExportValue("{1F28DE36-4DDA-4BA1-893A-199D5AE60D82}", "Gtol", "ExportValue_GTol_Datum1", "{d1}")>
        Public Property Datum1 As String
            Get
                Return Me._Datum1
            End Get
            Set(ByVal value As String)
                Me._Datum1 = value
            End Set
        End Property
        <ExportValue("{7CAB531A-C3BD-4C28-AEDE-BA64B9FA0B5F}", "Gtol", "ExportValue_GTol_Datum2", "{d2}")>
        Public Property Datum2 As String
            Get
                Return Me._Datum2
            End Get
            Set(ByVal value As String)
                Me._Datum2 = value
            End Set
        End Property
        <ExportValue("{D9FCDFA1-2272-41ED-BAF5-34C75CBF7123}", "Gtol", "ExportValue_GTol_Datum3", "{d3}")>
        Public Property Datum3 As String
            Get
                Return Me._Datum3
            End Get
            Set(ByVal value As String)
                Me._Datum3 = value
            End Set
        End Property
        <ExportValue("{80E45735-8598-4927-BA32-BC530386FE4C}", "Gtol", "ExportValue_GTol_Notes", "{nt}")>
        Public Property Notes As String
            Get
                Return Me._Notes
            End Get
            Set(ByVal value As String)
                Me._Notes = value
            End Set
        End Property
        <ExportValue("{BABD7266-BC56-4C74-AE7A-A6AC3492B935}", "Gtol", "ExportValue_GTol_DimensionType", "{dt}", GetType(DimensionTypeTranslator))>
        Public ReadOnly Property DimensionType As EnumDimensionType
            Get
                Return Me._DimensionType
            End Get
        End Property


        Public Overrides Sub Update(ByVal sourceTestStep As TestStepBase)
            ' CType throws InvalidCastException unless the source is a TestStepGeometricTolerance.
            Dim xStepAsSurfaceRoughness = CType(sourceTestStep, TestStepGeometricTolerance)

            ' Strings are immutable, so sharing the source's string references leaves the two
            ' steps independent.
            Me.Symbol = xStepAsSurfaceRoughness.Symbol
            Me.Tolerance1 = xStepAsSurfaceRoughness.Tolerance1
            Me.Tolerance2 = xStepAsSurfaceRoughness.Tolerance2
            Me.Datum1 = xStepAsSurfaceRoughness.Datum1
            Me.Datum2 = xStepAsSurfaceRoughness.Datum2
            Me.Datum3 = xStepAsSurfaceRoughness.Datum3
            Me.Notes = xStepAsSurfaceRoughness.Notes

        End Sub

        Public Overrides Function Copy() As TestStepBase

            Dim xNewTestStep As New TestStepGeometricTolerance

            ' The inherited copy overload runs first; then the seven text fields follow.
            ' DimensionType needs no copy because every instance holds Other.
            Me.Copy(xNewTestStep)

            xNewTestStep.Symbol = Me.Symbol
            xNewTestStep.Tolerance1 = Me.Tolerance1
            xNewTestStep.Tolerance2 = Me.Tolerance2
            xNewTestStep.Datum1 = Me.Datum1
            xNewTestStep.Datum2 = Me.Datum2
            xNewTestStep.Datum3 = Me.Datum3
            xNewTestStep.Notes = Me.Notes

            Return xNewTestStep

        End Function

        Public Overrides Function ToString() As String
            ' Gives "Number - Name", or only Number when Name is empty or Nothing. For example,
            ' Number "7" with Name "Flatness" gives "7 - Flatness".
            Dim xText As String = Me.Number

            If Me.Name <> "" Then
                xText += " - " & Me.Name
            End If

            Return xText
        End Function

    End Class
End Namespace
