''' <summary>
''' Entry of the stamp handler's object cache: the drawing object that carries the stamp number of
''' one testplan type.
''' </summary>
Public Class InventorObjectInfo
    Public Sub New(ByVal TypeKey As String, ByVal Number As Integer, ByVal InventorObject As Object)
        Me.TypeKey = TypeKey
        Me.Number = Number
        Me.InventorObject = InventorObject
    End Sub

    Public Property TypeKey As String
    Public Property Number As Integer
    Public Property InventorObject As Object
End Class
