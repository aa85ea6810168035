''' <summary>
''' Wraps an Inventor custom table and computes a sheet rectangle for every cell on construction, so
''' a point can be mapped to the cell under it. Columns are walked from the table position adding
''' widths to X, and rows subtracting heights from Y, so each cell spans X1 to X2 and Y1 down to Y2.
''' All Y values are then shifted down by the range box height minus the summed row heights.
''' GetCellByPosition returns the first cell whose rectangle contains the point, edges included, or
''' Nothing.
''' </summary>
Public Class Table

	Private mCells As List(Of TableCell) = New List(Of TableCell)
	Private mInventorTable As Inventor.CustomTable

	Public Sub New(ByVal InventorTable As Inventor.CustomTable)
		mInventorTable = InventorTable
		InitCells()
	End Sub

	Public ReadOnly Property Cells As List(Of TableCell)
		Get
			Return mCells
		End Get
	End Property

	Public ReadOnly Property InventorTable As Inventor.CustomTable
		Get
			Return mInventorTable
		End Get
	End Property

	Public Function GetCellByPosition(ByVal X As Double, ByVal Y As Double) As TableCell
		For Each Cell As TableCell In Cells
			If Cell.X1 <= X And X <= Cell.X2 Then
				If Cell.Y2 <= Y And Y <= Cell.Y1 Then
					Return Cell
				End If
			End If
		Next
		Return Nothing
	End Function

	Private Sub InitCells()
		Dim column As Integer
		Dim row As Integer

		Dim LastX As Double = 0
		Dim XPosition As Double = mInventorTable.Position.X
		Dim TableHeight As Double

		For column = 1 To mInventorTable.Columns.Count
			LastX = XPosition
			XPosition += mInventorTable.Columns.Item(column).Width

			Dim LastY As Double = 0
			Dim YPosition As Double = mInventorTable.Position.Y
			TableHeight = 0
			For row = 1 To mInventorTable.Rows.Count
				LastY = YPosition
				YPosition -= mInventorTable.Rows.Item(row).Height
				TableHeight += mInventorTable.Rows.Item(row).Height

				Dim Cell As TableCell = New TableCell(mInventorTable.Rows.Item(row).Item(column), Me, LastX, XPosition, LastY, YPosition, column, row)
				Cells.Add(Cell)
			Next
		Next

		Dim Offset As Double = mInventorTable.RangeBox.MaxPoint.Y - mInventorTable.RangeBox.MinPoint.Y - TableHeight

		For Each Cell As TableCell In Cells
			Cell.Y1 = Cell.Y1 - Offset
			Cell.Y2 = Cell.Y2 - Offset
		Next
	End Sub

End Class
