' Provides a fixed catalogue that pairs five property types with their localised display texts, so
' callers can offer the choices or look up the text for one type. List builds the shared catalogue
' on its first call, and GetByType searches that same catalogue.
Namespace Talratra.Testplan.Common.Properties
  Public Class PropertyTypeInfo
    Private Shared mTypeList As List(Of PropertyTypeInfo)

    Private Sub New(propertyType As EnumPropertyType, displayName As String)
      _PropertyType = propertyType
      _DisplayName = displayName
    End Sub

    Private _PropertyType As EnumPropertyType
    Public ReadOnly Property PropertyType As EnumPropertyType
      Get
        Return _PropertyType
      End Get
    End Property

    Private _DisplayName As String
    Public ReadOnly Property DisplayName As String
      Get
        Return _DisplayName
      End Get
    End Property

    Public Overrides Function ToString() As String
      Return DisplayName
    End Function

    Public Shared Function List() As List(Of PropertyTypeInfo)
      ' Built on the first call only; later calls return the same list instance, so any change a
      ' caller makes to it is seen by every other caller.
      If mTypeList Is Nothing Then
        mTypeList = New List(Of PropertyTypeInfo)

        mTypeList.Add(New PropertyTypeInfo(EnumPropertyType.Check, My.Resources.PropertyType_Boolean))
        mTypeList.Add(New PropertyTypeInfo(EnumPropertyType.Float, My.Resources.PropertyType_Float))
        mTypeList.Add(New PropertyTypeInfo(EnumPropertyType.Integer, My.Resources.PropertyType_Integer))
        mTypeList.Add(New PropertyTypeInfo(EnumPropertyType.List, My.Resources.PropertyType_List))
        mTypeList.Add(New PropertyTypeInfo(EnumPropertyType.Text, My.Resources.PropertyType_Text))
      End If

      Return mTypeList
    End Function

    Public Shared Function GetByType(propertyType As EnumPropertyType) As PropertyTypeInfo
      ' Returns Nothing for a type with no entry in the list, so callers must check the result
      ' before reading DisplayName.
      Return List.FirstOrDefault(Function(p) p.PropertyType = propertyType)
    End Function
  End Class
End Namespace
