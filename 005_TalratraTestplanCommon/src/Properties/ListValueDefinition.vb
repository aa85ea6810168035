' Holds one selectable value of a list-type property, with a numeric Id, its shown text, a flag
' for the undefined choice and a Rank by which SettingsHandler orders a property's values.
Namespace Talratra.Testplan.Common.Properties
  ''' <summary>
  ''' Implementation of IEnumTypeInfo for list values.
  ''' </summary>
  Public Class ListValueDefinition
    Implements IEnumTypeInfo

    Public Sub New()
      IsUndefinedValue = False
      Rank = 0
    End Sub

    Public Property Id As Integer Implements IEnumTypeInfo.Id

    Private _DisplayText As String
    Public Property DisplayName As String Implements IEnumTypeInfo.DisplayName
      Get
        Return _DisplayText
      End Get
      Set
        _DisplayText = Value
      End Set
    End Property
    Public Property IsUndefinedValue As Boolean
    Public Property Rank As Integer

    ''' <summary>
    ''' Returning DisplayName lets the object show its text wherever it is turned into a string.
    ''' </summary>
    Public Overrides Function ToString() As String Implements IEnumTypeInfo.ToString
      Return DisplayName
    End Function
  End Class
End Namespace
