' Describes one tolerance set as it is loaded from or saved to the settings files: its identity,
' dimension class, unit, definition type, and whether it came from the built-in file. The settings
' handler reads and writes only the row list that matches DefinitionType.
Imports Talratra.Testplan.Common.Units

Namespace Talratra.Testplan.Common.CommonTolerances
	Public Class SetInfo
        Public Sub New(ID As Integer, Name As String, DimensionClass As DimensionClassInfo, Unit As Unit, DefinitionType As DefinitionType, BuildIn As Boolean)
            Me.ID = ID
            Me.Name = Name
            Me.DimensionClass = DimensionClass
            Me.DefinitionType = DefinitionType
            Me.BuildIn = BuildIn
            Me.Unit = Unit
        End Sub

        Public Property ID As Integer
        Public Property Name As String
        Public Property DimensionClass As DimensionClassInfo
        Public Property DefinitionType As DefinitionType
        Public Property Unit As Unit
        Public Property BuildIn As Boolean
        Public ReadOnly Property TableRows As New List(Of TableRowInfo)
        Public ReadOnly Property PrecisionRows As New List(Of PrecisionRowInfo)
    End Class

End Namespace
