''' <summary>
''' Orders drawing elements by the model value of the ordinate dimension each one wraps, smallest
''' first, for use with sorting methods that take a comparer.
''' </summary>
Public Class SortOrdinateDimensionElements
    Implements System.Collections.Generic.IComparer(Of DrawingElement)

    Public Function Compare(x As DrawingElement, y As DrawingElement) As Integer Implements System.Collections.Generic.IComparer(Of DrawingElement).Compare
        ' Both elements must hold an OrdinateDimension in InventorObject, since the comparison
        ' reads ModelValue from each.
        Dim OrdinateDimensionX As Inventor.OrdinateDimension = x.InventorObject
        Dim OrdinateDimensionY As Inventor.OrdinateDimension = y.InventorObject
        Return OrdinateDimensionX.ModelValue.CompareTo(OrdinateDimensionY.ModelValue)
    End Function

End Class
