Imports DevExpress.XtraVerticalGrid
Imports Talratra.Testplan.Common.Properties

Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Edits the custom property values of a test step, one grid row per property.
    ''' </summary>
    Public Class uctPropertyEditor
        Inherits UserControl

        ''' <summary>
        ''' One vertical grid fills the whole control.
        ''' </summary>
        Private ReadOnly gridProperties As New VGridControl With {.Dock = DockStyle.Fill}

        Public Sub New()
            gridProperties.OptionsView.AutoScaleBands = True
            Controls.Add(gridProperties)
        End Sub

        ''' <summary>
        ''' Each row keeps its TestStepProperty, which Save writes back to.
        ''' </summary>
        Public Sub DisplayData(PropertyList As List(Of TestStepProperty))
            ' The rows are cleared first so that repeated calls replace the rows instead of
            ' stacking them.
            gridProperties.Rows.Clear()
            For Each p In PropertyList
                ' The row holds the given TestStepProperty object itself. Save therefore writes
                ' straight into the caller's list entries.
                gridProperties.Rows.Add(New PropertyValueEditorRow(p, gridProperties))
            Next
        End Sub

        ''' <summary>
        ''' An empty cell clears the value.
        ''' </summary>
        Public Sub Save()
            ' The cast holds because DisplayData is the only place that adds rows.
            For Each row As PropertyValueEditorRow In gridProperties.Rows
                Dim value = row.Properties.Value
                ' DBNull becomes Nothing for every type. An empty string becomes Nothing for every
                ' type except Text, where "" is kept as an empty string.
                If TypeOf value Is DBNull OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso row.PropertyValue.Definition.PropertyType <> EnumPropertyType.Text) Then value = Nothing
                With row.PropertyValue
                    Select Case .Definition.PropertyType
                        ' The number and check cases convert with CDbl, CInt and CBool. CInt
                        ' rounds to even, so 2.5 becomes 2.
                        Case EnumPropertyType.Float : .ValueDouble = If(value Is Nothing, CType(Nothing, Double?), CDbl(value))
                        Case EnumPropertyType.Integer : .ValueInteger = If(value Is Nothing, CType(Nothing, Integer?), CInt(value))
                        Case EnumPropertyType.Check : .ValueBoolean = If(value Is Nothing, CType(Nothing, Boolean?), CBool(value))
                        ' Any value that is not a ListValueDefinition, Nothing included, clears
                        ' the list entry.
                        Case EnumPropertyType.List : .ValueList = TryCast(value, ListValueDefinition)
                        Case EnumPropertyType.Text : .ValueText = If(value Is Nothing, Nothing, CStr(value))
                    End Select
                End With
            Next
        End Sub
    End Class
End Namespace
