' Base for one exportable value of an export type, carrying a GUID, a display name, the owning
' ExportTypeInfo and an optional calculation short name; each concrete kind supplies the value
' type and whether the result is text. The shared InitValuesForType builds the full value list for
' one type in three passes: attributes on the step class's public properties, then property
' definitions, then calculation definitions. That function reads both shared settings handlers, so
' they must be assigned before ExportTypeInfo.Values is first read.
Imports Talratra.Testplan.Common.Properties
Imports Talratra.Testplan.Common.TestStep

Namespace Talratra.Testplan.Common.Export
''' <summary>
''' Abstract export value base.
''' </summary>
Public MustInherit Class ExportValueBase
    Private _ID As Guid
    Private _DisplayName As String
    Private _TypeInfo As ExportTypeInfo
    ''' <summary>
    ''' This field is never set in this class; subclasses override HasPredefinedValues instead.
    ''' </summary>
    Private _HasPredefinedValues As Boolean = False

    ''' <summary>
    ''' An empty string, not Nothing, marks a value that is not tied to a calculation.
    ''' </summary>
    Private _CalculationShortName As String = ""

    ''' <summary>
    ''' Shared by all export values; these handlers are assigned from outside and read only in
    ''' InitValuesForType.
    ''' </summary>
    Private Shared _PropertySettingsHandler As Properties.SettingsHandler
    Private Shared _CalculationSettingsHandler As Calculations.SettingsHandler

    ''' <summary>
    ''' Gets or sets the value type enumeration.
    ''' </summary>
    Public MustOverride ReadOnly Property ValueType As EnumExportValueType

    ''' <summary>
    ''' Gets value representing if this value is a text result.
    ''' </summary>
    Public MustOverride ReadOnly Property IsTextSource As Boolean

    ''' <summary>
    ''' Creates a new export value.
    ''' </summary>
    ''' <param name="ID">ID of value.</param>
    ''' <param name="DisplayName">Display name of value.</param>
    ''' <param name="TypeInfo">The export type.</param>
    Public Sub New(ID As Guid, DisplayName As String, TypeInfo As Export.ExportTypeInfo)
        ' Passes an empty short name, so values built through this overload report an empty
        ' CalculationShortName.
        Me.New(ID, DisplayName, TypeInfo, "")
    End Sub


    ''' <summary>
    ''' Creates a new export value.
    ''' </summary>
    ''' <param name="ID">ID of value.</param>
    ''' <param name="DisplayName">Display name of value.</param>
    ''' <param name="TypeInfo">The export type.</param>
    Public Sub New(ID As Guid, DisplayName As String, TypeInfo As Export.ExportTypeInfo, CalculationShortName As String)
        Me._ID = ID
        Me._DisplayName = DisplayName
        Me._TypeInfo = TypeInfo
        Me._CalculationShortName = CalculationShortName
    End Sub

    ''' <summary>
    ''' Gets ID of value.
    ''' </summary>
    Public ReadOnly Property ID As Guid
        Get
            Return _ID
        End Get
    End Property

    ''' <summary>
    ''' Gets the display name of value.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Return Me._DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Gets the export type.
    ''' </summary>
    Public ReadOnly Property TypeInfo As ExportTypeInfo
        Get
            Return Me._TypeInfo
        End Get
    End Property

    ''' <summary>
    ''' Gets value representing if this value has predefined values (text length).
    ''' </summary>
    Public Overridable ReadOnly Property HasPredefinedValues As Boolean
        Get
            Return Me._HasPredefinedValues
        End Get
    End Property

    ''' <summary>
    ''' Gets short name of calculation, if applicable.
    ''' </summary>
    ''' <returns>Short name of the calculation or empty string.</returns>
    Public ReadOnly Property CalculationShortName As String
        Get
            Return _CalculationShortName
        End Get
    End Property

    Public Shared Property PropertySettingsHandler() As Properties.SettingsHandler
        Get
            Return _PropertySettingsHandler
        End Get
        Set(ByVal value As Properties.SettingsHandler)

            _PropertySettingsHandler = value
        End Set
    End Property

    Public Shared Property CalculationSettingsHandler() As Calculations.SettingsHandler
        Get
            Return _CalculationSettingsHandler
        End Get
        Set(ByVal value As Calculations.SettingsHandler)

            _CalculationSettingsHandler = value
        End Set
    End Property

    ''' <summary>
    ''' Gets string to display.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    ''' <summary>
    ''' Returns a new list on every call. ExportTypeInfo.Values caches it per type, and
    ''' ExportTypeInfo.InitValueList then splits the values by ID into common and type-specific
    ''' lists, so reusing an ID across types is meaningful.
    ''' </summary>
    Public Shared Function InitValuesForType(TypeInfo As ExportTypeInfo) As List(Of ExportValueBase)
        Dim returnValue As New List(Of ExportValueBase)

        ' GetProperties also returns public properties inherited from base classes, so values
        ' declared on those properties are picked up too.
        For Each exportProperty As Reflection.PropertyInfo In TypeInfo.ObjectType.GetProperties
            Dim attributes = exportProperty.GetCustomAttributes(GetType(ExportValueAttribute), True)
            For Each attribute As ExportValueAttribute In attributes
                ' An attribute applies when its type ID matches this export type's ID ignoring
                ' case, for example "dim" against "DIM". An empty type ID makes it apply to every
                ' export type of the class.
                If attribute.ValueType.Equals(TypeInfo.ID, StringComparison.OrdinalIgnoreCase) OrElse
                    attribute.ValueType = "" Then
                    ' For the one attribute ID compared here, a type that declares an overwrite
                    ' dimension class property reads the value from that property instead. The
                    ' reassignment stays in effect for the remaining attributes and complex
                    ' attributes handled in this loop iteration.
                    If attribute.ID = New Guid("{F010FDE0-A1AE-4990-8CA8-741C2B8CCDD5}") Then
                        If Not TypeInfo.OverwriteDimensionClassProperty Is Nothing Then
                            exportProperty = TypeInfo.OverwriteDimensionClassProperty
                        End If
                    End If
                    ' Simple attributes pass their IsNumber flag and translator type on to the
                    ' value.
                    returnValue.Add(New ExportValueTestStep(attribute.ID,
                                                            attribute.DisplayName,
                                                            attribute.CalculationShortName,
                                                            attribute.IsNumber,
                                                            attribute.ValueTranslatorType,
                                                            exportProperty,
                                                            TypeInfo))
                End If
            Next attribute

            ' A complex attribute names a property on the exported property's own type, not on the
            ' step class.
            Dim attributesComplex = exportProperty.GetCustomAttributes(GetType(ExportValueComplexAttribute), True)
            For Each attributeComplex As ExportValueComplexAttribute In attributesComplex
                Dim propInfo As Reflection.PropertyInfo
                Dim propInfoSub As Reflection.PropertyInfo = Nothing

                If attributeComplex.ValueType.Equals(TypeInfo.ID, StringComparison.OrdinalIgnoreCase) OrElse
                    attributeComplex.ValueType = "" Then


                    ' The name is split at the first dot only: for "A.B", A is looked up on
                    ' exportProperty's type and B on A's type. Without a dot, propInfoSub stays
                    ' Nothing.
                    If attributeComplex.PropertyName.Contains(".") Then
                        'Syntax: Property or Property.SubProperty
                        Dim pointPosition = attributeComplex.PropertyName.IndexOf(".")

                        propInfo = exportProperty.PropertyType.GetProperty(attributeComplex.PropertyName.Substring(0, pointPosition))
                        propInfoSub = propInfo.PropertyType.GetProperty(attributeComplex.PropertyName.Substring(pointPosition + 1, attributeComplex.PropertyName.Length - pointPosition - 1))
                    Else
                        propInfo = exportProperty.PropertyType.GetProperty(attributeComplex.PropertyName)
                    End If
                    ' Complex values whose property cannot be found are skipped. The ones that are
                    ' added are always marked as not numeric.
                    If Not propInfo Is Nothing Then
                        returnValue.Add(New ExportValueTestStep(attributeComplex.ID,
                                                            attributeComplex.DisplayName,
                                                            attributeComplex.CalculationShortName,
                                                            False,
                                                            attributeComplex.TranslatorType,
                                                            exportProperty,
                                                            propInfo,
                                                            propInfoSub,
                                                            TypeInfo))
                    End If
                End If
            Next attributeComplex
        Next exportProperty

        ' Property definitions with an Undefined step type apply to every export type; the others
        ' apply only to the type with the same test step type.
        For Each propertyDefinition In PropertySettingsHandler.PropertyDefinitions.Where(Function(d) d.TestStepType = TestStep.EnumTestStepType.Undefined OrElse d.TestStepType = TypeInfo.TestStepType).ToList()
            returnValue.Add(New ExportValueProperty(propertyDefinition, TypeInfo))
        Next propertyDefinition

        ' Calculations are filtered the same way, but through the test step type of the
        ' calculation's own export type.
        For Each calculationDefinition In CalculationSettingsHandler.Calculations.Where(Function(c) c.ExportType.TestStepType = TestStep.EnumTestStepType.Undefined OrElse c.ExportType.TestStepType = TypeInfo.TestStepType).ToList()
            returnValue.Add(New ExportValueCalculation(calculationDefinition, TypeInfo))
        Next calculationDefinition

        ' The list order is step attributes first, then property definitions, then calculations.
        Return returnValue
    End Function

End Class
End Namespace
