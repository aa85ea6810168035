' Describes a value test step that holds a nominal value, a number of decimal places and a unit,
' each marked with an ExportValue attribute in the group "Value" for export. The step type is
' fixed to Value, and DimensionType is read-only and always Other. Update takes over the three
' editable fields from another TestStepValue. Copy builds a new instance, lets the base class copy
' its fields and then sets the same three fields.
Imports Talratra.Testplan.Common.Export


Namespace Talratra.Testplan.Common.TestStep

    ''' <summary>
    ''' Testschritt: Wert
    ''' </summary>
    <ExportType("Value", "ExportType_Value")>
    Public Class TestStepValue
        Inherits TestStepBase

#Region "Variablen"

        ''' <summary>
        ''' Backing store for NominalValue, which is 0 until it is set.
        ''' </summary>
        Private _NominalValue As Double

#End Region

#Region "Konstruktor"

        ''' <summary>
        ''' Standardkonstruktor
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

#End Region

#Region "Version"

        ''' <summary>
        ''' Liefert den Typ des Testschrittes
        ''' </summary>
        <ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}",
                     GetType(Export.TestStepTypeTranslator))>
        Public Overrides ReadOnly Property TestStepType As EnumTestStepType
            Get
                Return EnumTestStepType.Value
            End Get
        End Property

#End Region


#Region "Properties"

        ''' <summary>
        ''' Nominal-Wert außerhalb einer Toleranzklasse
        ''' </summary>
        <ExportValue("{1A30E062-A023-4628-8DB3-F8F87485BCC9}", "Value", "ExportValue_Value_NominalValue", "{v}",
                     GetType(Export.SimpleValueTranslator))>
        Public Property NominalValue As Double
            Get
                Return _NominalValue
            End Get
            Set
                ' The value is stored unchanged, with no range check or rounding to Precision.
                _NominalValue = Value
            End Set
        End Property

        ''' <summary>
        '''Anzahl Nachkommastellen
        ''' </summary>
        <ExportValue("{668907A2-5B0C-48A5-BD14-610E60A9BD5A}", "Value", "ExportValue_Value_Precision", "{p}")>
        Public Property Precision As Integer = 3

        ''' <summary>
        ''' Einheit
        ''' </summary>
        <ExportValue("{FD5E6891-D7C2-4458-B683-7E474DABAFE1}", "Value", "ExportValue_Value_Unit", "{u}")>
        Public Property Unit As String

        ''' <summary>
        ''' Has no setter, so every instance reports Other under {dt}, and it is not part of Update
        ''' or Copy.
        ''' </summary>
        <ExportValue("{EFAF0BB5-4DBF-45A9-B571-1EEBE65856CF}", "Value", "ExportValue_Value_DimensionType", "{dt}",
                     GetType(Export.DimensionTypeTranslator))>
        Public ReadOnly Property DimensionType As EnumDimensionType = EnumDimensionType.Other

#End Region

#Region "Public Functions"

        ''' <summary>
        ''' Aktualisiert den Testschritt
        ''' </summary>
        Public Overrides Sub Update(ByVal sourceTestStep As TestStepBase)
            ' The source must be a TestStepValue, or DirectCast raises an InvalidCastException.
            ' Inherited fields are not taken over here.
            Dim Source As TestStepValue = DirectCast(sourceTestStep, TestStepValue)
            Me.NominalValue = Source.NominalValue
            Me.Precision = Source.Precision
            Me.Unit = Source.Unit
        End Sub

        ''' <summary>
        ''' Kopiert den Testschritt 
        ''' </summary>
        ''' <returns>Kopie des Testschritts</returns>
        Public Overrides Function Copy() As TestStepBase
            Dim NewTestStep As New TestStepValue
            ' The base fields are filled first and the value-specific ones after them.
            MyBase.Copy(NewTestStep)

            NewTestStep.NominalValue = Me.NominalValue
            NewTestStep.Precision = Precision
            NewTestStep.Unit = Unit

            Return NewTestStep
        End Function

#End Region


        ''' <summary>
        ''' Uses the same format as the surface step: the number alone, or the number, " - " and the
        ''' name when a name is set.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Result As String = Number
            If Name <> "" Then Result &= " - " & Name
            Return Result
        End Function


    End Class

End Namespace
