''' <summary>
''' Holds one cell of a Table: the Inventor cell, its owning Table, its 1-based column and row
''' indices, and its sheet rectangle from X1 to X2 with Y1 above Y2. The coordinates are writable
''' because Table shifts Y1 and Y2 after it creates the cells.
''' </summary>
Public Class TableCell
	Private mTable As Table
	Private mInventorCell As Inventor.Cell
	Private mRowIndex As Integer
	Private mColumnIndex As Integer

	Public Sub New(ByVal InventorCell As Inventor.Cell, ByVal Table As Table, ByVal X1 As Double, ByVal X2 As Double, ByVal Y1 As Double, ByVal Y2 As Double, ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)
		mTable = Table
		mInventorCell = InventorCell
		Me.X1 = X1
		Me.X2 = X2
		Me.Y1 = Y1
		Me.Y2 = Y2
		mRowIndex = RowIndex
		mColumnIndex = ColumnIndex
	End Sub
	Public ReadOnly Property Table As Table
		Get
			Return mTable
		End Get
	End Property

	Public ReadOnly Property InventorCell As Inventor.Cell
		Get
			Return mInventorCell
		End Get
	End Property

	Public Property X1 As Double
	Public Property X2 As Double
	Public Property Y1 As Double
	Public Property Y2 As Double

	Public ReadOnly Property RowIndex As Integer
		Get
			Return mRowIndex
		End Get
	End Property

	Public ReadOnly Property ColumnIndex As Integer
		Get
			Return mColumnIndex
		End Get
	End Property

End Class
