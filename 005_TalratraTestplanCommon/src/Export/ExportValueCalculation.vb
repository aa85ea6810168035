Imports Talratra.Testplan.Common.Calculations

Namespace Talratra.Testplan.Common.Export
''' <summary>
''' Export value for a calculation.
''' </summary>
Public Class ExportValueCalculation
    Inherits ExportValueBase

    Private _Calculation As Calculations.CalculationDefinition
    ''' <summary>
    ''' Always Calculation; nothing in this class changes it.
    ''' </summary>
    Private _ValueType As EnumExportValueType = EnumExportValueType.Calculation

    ''' <summary>
    ''' Creates a new export value for a calculation.
    ''' </summary>
    ''' <param name="Calculation">The calculation for export.</param>
    ''' <param name="TypeInfo">Exporttype of the step.</param>
    Public Sub New(Calculation As Calculations.CalculationDefinition, TypeInfo As Export.ExportTypeInfo)
        ' ID and display name come from the definition, so calculations with the same Id are
        ' merged into CommonValueList.
        MyBase.New(Calculation.Id, Calculation.Name, TypeInfo)
        Me._Calculation = Calculation
    End Sub

    ''' <summary>
    ''' Is used to get the calculation.  
    ''' </summary>
    ''' <value>Is a CalculationDefinition</value>
    ''' <returns></returns>
    Public ReadOnly Property Calculation() As Calculations.CalculationDefinition
        Get
            Return Me._Calculation
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType As EnumExportValueType
        Get
            Return _ValueType
        End Get
    End Property

    Public Overrides ReadOnly Property IsTextSource As Boolean
        Get
            ' Only a Text result type counts as a text source; all other result types do not.
            Return Calculation.ResultType = EnumResultType.Text
        End Get
    End Property

End Class
End Namespace
