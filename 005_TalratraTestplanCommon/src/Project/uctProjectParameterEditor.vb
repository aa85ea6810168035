' Shows project parameters as editable rows in a DevExpress vertical grid and copies edited values
' back. DisplayData builds the rows, UpdateData pushes newer parameter values into them, and Save
' writes each row's value into the parameter that row was built from.
Imports DevExpress.XtraVerticalGrid.Rows

Namespace Talratra.Testplan.Common.Project
Public Class uctProjectParameterEditor

    Public Sub New()
        InitializeComponent()
        Dock = DockStyle.Fill
    End Sub

    Public Sub DisplayData(ParameterList As List(Of ProjectParameter))
        Dim SourceTypeManual = SourceType.GetByKey(SourceType.SOURCE_MANUAL)
        gridParameter.Rows.Clear()
        ' Parameters whose source type is the manual one are left out. The reference comparison
        ' works because SourceType keeps one instance per key.
        gridParameter.Rows.AddRange(ParameterList.Where(Function(p) p.Definition.SourceType IsNot SourceTypeManual) _
                                                 .Select(Of InputValueEditorRow)(Function(p) New InputValueEditorRow(p, gridParameter)).ToArray)
    End Sub

    Public Sub UpdateData(ParameterList As List(Of ProjectParameter))
        For Each Row As InputValueEditorRow In gridParameter.Rows
            Dim ProjectParameter = ParameterList.FirstOrDefault(Function(p) p.Definition Is Row.Parameter.Definition)
            If ProjectParameter IsNot Nothing Then
                Row.Properties.Value = ProjectParameter.Value
            End If
        Next
    End Sub

    Public Sub Save()
        Dim AllRows = gridParameter.Rows.Cast(Of InputValueEditorRow).ToList
        For Each Row As InputValueEditorRow In AllRows
            Row.Parameter.Value = Row.Properties.Value
        Next
    End Sub
End Class
End Namespace
