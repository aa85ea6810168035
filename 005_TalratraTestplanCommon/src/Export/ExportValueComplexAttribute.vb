Namespace Talratra.Testplan.Common.Export
''' <summary>
''' Attribute class for more than just a simple test step property.
''' </summary>
<AttributeUsage(AttributeTargets.Property, AllowMultiple:=True)>
Public Class ExportValueComplexAttribute
    Inherits Attribute

    Private _ID As Guid
    ''' <summary>
    ''' Matched against ExportTypeInfo.ID case-insensitively; an empty value applies to every export
    ''' type.
    ''' </summary>
    Private _ValueType As String
    Private _DisplayName As String

    ''' <summary>
    ''' "Property" or "Property.SubProperty", relative to the type of the property that carries this
    ''' attribute.
    ''' </summary>
    Private _PropertyName As String

    Private _CalculationShortName As String

    Private _TranslatorType As Type

    ''' <summary>
    ''' Creates a new export value attribute hook for test step class.
    ''' </summary>
    ''' <param name="ID">Unique ID of value.</param>
    ''' <param name="TypeID">Test type ID of value. Each test type has a set of own ID.</param>
    ''' <param name="ResourceName">Unique resource name.</param>
    ''' <param name="PropertyName">Property name within the value should be exported.</param>
    Public Sub New(ID As String, TypeID As String, ResourceName As String, PropertyName As String, CalculationShortName As String)
        ' No translator type; TranslatorType is Nothing.
        Me.New(ID, TypeID, ResourceName, PropertyName, CalculationShortName, Nothing)
    End Sub


    ''' <summary>
    ''' Creates a new export value attribute hook for test step class.
    ''' </summary>
    ''' <param name="ID">Unique ID of value.</param>
    ''' <param name="TypeID">Test type ID of value. Each test type has a set of own ID.</param>
    ''' <param name="ResourceName">Unique resource name.</param>
    ''' <param name="PropertyName">Property name within the value should be exported.</param>
    ''' <param name="CalculationShortName">Short Name of calculation, if property could be a calculation.</param>
    ''' <param name="ValueTranslatorType">Translation class for value.</param>
    Public Sub New(ID As String, TypeID As String, ResourceName As String, PropertyName As String, CalculationShortName As String, ValueTranslatorType As Type)
        ' New Guid throws FormatException for a malformed ID. This happens when the attribute is
        ' instantiated, which is during GetCustomAttributes in InitValuesForType.
        Me._ID = New Guid(ID)
        Me._ValueType = TypeID
        Me._DisplayName = My.Resources.Resources.ResourceManager.GetString(ResourceName)
        ' GetString returns Nothing for an unknown name, and Nothing = "" is True, so a missing
        ' resource falls back to ExportValue_NotFound.
        If DisplayName = "" Then Me._DisplayName = My.Resources.Resources.ExportValue_NotFound
        Me._PropertyName = PropertyName
        Me._TranslatorType = ValueTranslatorType
        Me._CalculationShortName = CalculationShortName
    End Sub

    ''' <summary>
    ''' Gets ID (for save file and dictionary keys etc.)
    ''' </summary>
    Public ReadOnly Property ID As Guid
        Get
            Return _ID
        End Get
    End Property

    ''' <summary>
    ''' Gets the test type ID of the value.
    ''' </summary>
    Public ReadOnly Property ValueType As String
        Get
            Return _ValueType
        End Get
    End Property


    ''' <summary>
    ''' Gets name for display in GUI.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Return _DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Gets the name of the property from the test step
    ''' class that is used to export.
    ''' </summary>
    Public ReadOnly Property PropertyName As String
        Get
            Return _PropertyName
        End Get
    End Property

    Public ReadOnly Property CalculationShortName As String
        Get
            Return _CalculationShortName
        End Get
    End Property

    Public ReadOnly Property TranslatorType As Type
        Get
            Return _TranslatorType
        End Get
    End Property

End Class
End Namespace
