''' <summary>
''' Shows one parsed result as a list row: name, value, ISO label, lower and upper tolerance, then
''' precision. When there is no tolerance it adds three blank cells, so precision always lands in
''' the same column.
''' </summary>
Public Class ParseResultValueItem
    Inherits Windows.Forms.ListViewItem

    Private mResult As ParseResultValue

    Public Sub New(Result As ParseResultValue)
        mResult = Result
        Me.Text = mResult.Name
        SubItems.Add(mResult.Value.ToString)
        If Result.Tolerance IsNot Nothing Then
            SubItems.Add(Result.Tolerance.ISO)
            SubItems.Add(Result.Tolerance.LowerTolerance.ToString)
            SubItems.Add(Result.Tolerance.UpperTolerance.ToString)
        Else
            SubItems.Add("")
            SubItems.Add("")
            SubItems.Add("")
        End If
        SubItems.Add(mResult.Precision)
    End Sub

End Class
