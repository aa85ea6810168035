''' <summary>
''' Mutable stamping options and counters; both dialogs are shown and the multi-value count is one
''' by default.
''' </summary>
Public Class StampProcessInfo

	Public Property ShowNumberDialog As Boolean = True
	Public Property LastNumber As Integer
	Public Property MultiValue As Integer = 1
	Public Property Insert As Boolean = False
	Public Property ShowInsertDialog As Boolean = True

End Class
