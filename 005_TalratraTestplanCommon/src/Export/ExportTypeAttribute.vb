Namespace Talratra.Testplan.Common.Export
''' <summary>
''' Attribute class to define the export type
''' (with all relevant properties).
''' </summary>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=True)>
Public Class ExportTypeAttribute
    Inherits Attribute

    '''Contains the ID
    Private _ID As String
    '''Contains the display name
    Private _DisplayName As String
    '''Contains the name of the export property.
    Private _ExportPropertyName As String
    ''' <summary>
    ''' Name of a property on the test step class; an empty string means none, which is the default
    ''' of the shorter constructors.
    ''' </summary>
    Private _OverwriteDimensionClassProperty As String

    ''' <summary>
    ''' Creates a new export type attribute hook for test step class.
    ''' </summary>
    ''' <param name="ID">Unique ID of export type, for test plans save-files.</param>
    ''' <param name="ResourceName">Resource name for display name.</param>
    Public Sub New(ID As String, ResourceName As String)
        ' An empty ExportPropertyName makes ExportTypeInfo.InitType leave ExportProperty as
        ' Nothing.
        Me.New(ID, ResourceName, "")
    End Sub

    ''' <summary>
    ''' Creates a new export type attribute hook for test step class.
    ''' </summary>
    ''' <param name="ID">Unique ID of export type, for test plans save-files.</param>
    ''' <param name="ResourceName">Resource name for display name.</param>
    ''' <param name="ExportPropertyName">
    ''' Property in test step class for calculating effective value.
    ''' </param>
    Public Sub New(ID As String, ResourceName As String, ExportPropertyName As String)
        Me.New(ID, ResourceName, ExportPropertyName, "")
    End Sub

    ''' <summary>
    ''' Creates a new export type attribute hook for test step class.
    ''' </summary>
    ''' <param name="ID">Unique ID of export type, for test plans save-files.</param>
    ''' <param name="ResourceName">Resource name for display name.</param>
    ''' <param name="ExportPropertyName">
    ''' Property in test step class for calculating effective value.
    ''' </param>
    ''' <param name="OverwriteDimensionClassProperty">
    ''' Overwritten class propery for dimension class.
    ''' </param>
    Public Sub New(ID As String, ResourceName As String, ExportPropertyName As String, OverwriteDimensionClassProperty As String)
        ' A class may carry several of these attributes (AllowMultiple), and each one becomes its
        ' own export type with its own ID.
        Me._ID = ID
        Me._ExportPropertyName = ExportPropertyName
        ' GetString returns Nothing for an unknown resource name. In VB, Nothing = "" is True, so
        ' both a missing and an empty resource fall back to ExportValue_NotFound.
        Dim txt = My.Resources.Resources.ResourceManager.GetString(ResourceName)
        If txt = "" Then txt = My.Resources.Resources.ExportValue_NotFound
        Me._DisplayName = txt
        Me._OverwriteDimensionClassProperty = OverwriteDimensionClassProperty
    End Sub

    ''' <summary>
    ''' Gets ID (for save file and dictionary keys etc.)
    ''' </summary>
    Public ReadOnly Property ID As String
        Get
            Return _ID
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
    Public ReadOnly Property ExportPropertyName As String
        Get
            Return _ExportPropertyName
        End Get
    End Property

    ''' <summary>
    ''' Gets the name of the overwritten dimension class property.
    ''' </summary>
    Public ReadOnly Property OverwriteDimensionClassProperty As String
        Get
            Return _OverwriteDimensionClassProperty
        End Get
    End Property

End Class
End Namespace
