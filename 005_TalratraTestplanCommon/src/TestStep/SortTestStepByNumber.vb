' Orders test steps ascending by their Number, for use with list sorting that takes a comparer.
Namespace Talratra.Testplan.Common.TestStep
Public Class SortTestStepByNumber
    Implements IComparer(Of TestStepBase)

    Public Function Compare(x As TestStepBase, y As TestStepBase) As Integer Implements IComparer(Of TestStepBase).Compare

        Return x.Number.CompareTo(y.Number)
    End Function
End Class
End Namespace
