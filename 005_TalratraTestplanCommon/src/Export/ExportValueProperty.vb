' Represents an export value backed by a PropertyDefinition. The constructor hands the
' definition's Id, DisplayName and CalculationShortName to the base class. Whether the value
' offers predefined choices or is a text source is read from the definition's PropertyType each
' time those flags are queried.
Imports Talratra.Testplan.Common.Properties
Imports Talratra.Testplan.Common.TestObjects
Namespace Talratra.Testplan.Common.Export

    Public Class ExportValueProperty
        Inherits ExportValueBase

        Public Sub New(PropertyDefinition As PropertyDefinition, TypeInfo As ExportTypeInfo)
            ' CStr converts CalculationShortName to the String the base constructor expects.
            MyBase.New(PropertyDefinition.Id, PropertyDefinition.DisplayName, TypeInfo, CStr(PropertyDefinition.CalculationShortName))
            _PropertyDefinition = PropertyDefinition
        End Sub

        Private _PropertyDefinition As PropertyDefinition
        Public ReadOnly Property PropertyDefinition As PropertyDefinition
            Get
                Return _PropertyDefinition
            End Get
        End Property

        ''' <summary>
        ''' Marks this value as property-based, as opposed to the TestStep kind.
        ''' </summary>
        Private _ValueType As EnumExportValueType = EnumExportValueType.Property
        Public Overrides ReadOnly Property ValueType As EnumExportValueType
            Get
                Return _ValueType
            End Get
        End Property

        Public Overrides ReadOnly Property HasPredefinedValues As Boolean
            Get
                ' Only List-type properties count as having predefined values.
                Return PropertyDefinition.PropertyType = EnumPropertyType.List
            End Get
        End Property

        Public Overrides ReadOnly Property IsTextSource As Boolean
            Get
                ' Only Text-type properties count as text sources; List, for example, gives False.
                Return PropertyDefinition.PropertyType = EnumPropertyType.Text
            End Get
        End Property

    End Class

End Namespace
