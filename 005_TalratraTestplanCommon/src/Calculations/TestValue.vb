' Holds sample values for one export value and edits them in a DevExpress vertical grid. TestValue
' keeps one field per value kind, and NativeValue reads only the field that matches the export
' value's type. TestValueEditorRow reads the same type, builds the matching editor from its
' TestValue, and its Save converts the grid value back into that field. NativeValue, the row
' constructor and Save all resolve the type the same way, so a change to those rules must be made
' in all three places. The constructor ends by calling Save, which writes the initial editor value
' into the TestValue.
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Namespace Talratra.Testplan.Common.Calculations
''' <summary>
''' Each Value field keeps its default until Save or a caller sets it. Only the field that matches
''' the export value's type is ever read.
''' </summary>
Public Class TestValue

    Public Sub New(ExportValue As Talratra.Testplan.Common.Export.ExportValueBase)
        _ExportValue = ExportValue
    End Sub

    Public ReadOnly Property ExportValue As Talratra.Testplan.Common.Export.ExportValueBase

    Public Property ValueDouble As Double = 0
    Public Property ValueText As String = ""
    Public Property ValueInteger As Integer = 0
    Public Property ValueBoolean As Boolean = False
    Public Property ValueList As IEnumTypeInfo


    ''' <summary>
    ''' Returns the matching field boxed as Double, Integer, Boolean or String; list and enum values
    ''' come back as their Id converted to text. For example, for a Float property with ValueDouble
    ''' 2.5, the result is 2.5 no matter what ValueInteger holds. A test-step type that none of the
    ''' checks handle, such as Boolean, leaves the result as Nothing.
    ''' </summary>
    Public ReadOnly Property NativeValue As Object
        Get
            Dim returnValue As Object = Nothing

            ' Any ValueType other than Property is treated as a test-step value. The CType throws
            ' InvalidCastException if the object is not an ExportValueTestStep.
            If ExportValue.ValueType = Export.EnumExportValueType.Property Then
                Dim propertyValue = CType(ExportValue, Export.ExportValueProperty)

                Select Case propertyValue.PropertyDefinition.PropertyType
                    Case Properties.EnumPropertyType.Float
                        returnValue = ValueDouble
                    Case Properties.EnumPropertyType.Integer
                        returnValue = ValueInteger
                    Case Properties.EnumPropertyType.Check
                        returnValue = ValueBoolean
                    Case Properties.EnumPropertyType.List
                        ' A list property yields the Id as a string, not the IEnumTypeInfo object
                        ' itself.
                        returnValue = ValueList.Id.ToString
                    Case Properties.EnumPropertyType.Text
                        returnValue = ValueText
                End Select

            Else

                Dim teststepValue = CType(ExportValue, Export.ExportValueTestStep)
                ' Starts with ValueProperty's type, which ChildProperty's type overrides and
                ' NextChildProperty's type overrides in turn, so the deepest property that is set
                ' wins. For example, if ChildProperty is set and NextChildProperty is Nothing, the
                ' type comes from ChildProperty.
                Dim propertyType As Type = teststepValue.ValueProperty.PropertyType
                'extract value type from next child property
                If teststepValue.ChildProperty IsNot Nothing Then
                    propertyType = teststepValue.ChildProperty.PropertyType
                End If
                If teststepValue.NextChildProperty IsNot Nothing Then
                    propertyType = teststepValue.NextChildProperty.PropertyType
                End If

                'specify value according to export value type (double, int, ... )
                If propertyType Is GetType(Double) OrElse propertyType Is GetType(Double?) Then
                    returnValue = ValueDouble
                End If
                If propertyType Is GetType(Integer) OrElse propertyType Is GetType(Integer?) Then
                    returnValue = ValueInteger
                End If
                If propertyType is GetType(String)
                    returnValue = ValueText
                End If
                ' Enum-typed test-step values return the Id as text, the same way list properties
                ' do.
                If propertyType.IsEnum
                    returnValue = ValueList.Id.ToString
                End If

            End IF

            Return returnValue
        End Get
    End Property

End Class

''' <summary>
''' A grid row bound to one TestValue, with the export value's display name as its caption.
''' </summary>
Public Class TestValueEditorRow
    Inherits EditorRow

    ''' <summary>
    ''' Each branch adds a new repository item to grid.RepositoryItems, so every row gets its own
    ''' editor item. The grid argument is used only for that.
    ''' </summary>
    Public Sub New(value As TestValue, grid As VGridControl)
        Me.TestValue = value
        Me.Properties.Caption = value.ExportValue.DisplayName

        'value specified by type
        If value.ExportValue.ValueType = Export.EnumExportValueType.Property Then
            Dim propertyValue = CType(Me.TestValue.ExportValue, Export.ExportValueProperty)
            Select Case propertyValue.PropertyDefinition.PropertyType
                Case Common.Properties.EnumPropertyType.Float
                    Dim SpinEdit = TryCast(grid.RepositoryItems.Add("SpinEdit"), RepositoryItemSpinEdit)
                    ' The Float and Integer editors use the same range of -10000 to 10000 and
                    ' differ only in IsFloatValue.
                    SpinEdit.MinValue = -10000
                    SpinEdit.MaxValue = 10000
                    SpinEdit.IsFloatValue = True
                    Me.Properties.RowEdit = SpinEdit
                    Me.Properties.Value = Me.TestValue.ValueDouble
                Case Common.Properties.EnumPropertyType.Integer
                    Dim SpinEdit = TryCast(grid.RepositoryItems.Add("SpinEdit"), RepositoryItemSpinEdit)
                    SpinEdit.MinValue = -10000
                    SpinEdit.MaxValue = 10000
                    SpinEdit.IsFloatValue = False
                    Me.Properties.RowEdit = SpinEdit
                    Me.Properties.Value = Me.TestValue.ValueInteger
                Case Common.Properties.EnumPropertyType.Check
                    Dim CheckEdit = TryCast(grid.RepositoryItems.Add("CheckEdit"), RepositoryItemCheckEdit)
                    Me.Properties.RowEdit = CheckEdit
                    Me.Properties.Value = Me.TestValue.ValueBoolean
                Case Common.Properties.EnumPropertyType.List
                    Dim comboEdit = TryCast(grid.RepositoryItems.Add("ComboBoxEdit"), RepositoryItemComboBox)
                    Dim values = New List (Of ListValueWrapper)
                    ' The property definition's list values are wrapped so the combo shows "Id -
                    ' DisplayName" for each entry.
                    propertyValue.PropertyDefinition.ListValues.ForEach(Sub(v) values.Add(New ListValueWrapper(v)))
                ' DisableTextEditor stops free typing, so the row's value is always one of the
                ' wrapper items or Nothing, which is what Save's cast relies on.
                comboEdit.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
                    comboEdit.Items.AddRange (values.ToArray)
                    Me.Properties.RowEdit = comboEdit
                    ' Selects the wrapper whose Value is the same object as ValueList, because Is
                    ' compares references. If ValueList is Nothing, the first item is selected; if
                    ' no wrapper matches, the value is Nothing. IIf evaluates both branches before
                    ' choosing one.
                    Me.Properties.Value = IIf(Me.TestValue.ValueList Is Nothing, values.FirstOrDefault, values.FirstOrDefault (Function (ByVal v As ListValueWrapper) (v.Value Is Me.TestValue.ValueList)))
                Case Common.Properties.EnumPropertyType.Text
                    Dim TextEdit = TryCast(grid.RepositoryItems.Add("TextEdit"), RepositoryItemTextEdit)
                    Me.Properties.RowEdit = TextEdit
                    Me.Properties.Value = Me.TestValue.ValueText
            End Select
        Else
            ' Resolves the type the same way as NativeValue, with the deepest property that is set
            ' taking precedence.
            Dim teststepValue = CType(Me.TestValue.ExportValue, Export.ExportValueTestStep)
            Dim propertyType As Type = teststepValue.ValueProperty.PropertyType
            'extract value type from next child property
            If teststepValue.ChildProperty IsNot Nothing Then
                propertyType = teststepValue.ChildProperty.PropertyType
            End If
            If teststepValue.NextChildProperty IsNot Nothing Then
                propertyType = teststepValue.NextChildProperty.PropertyType
            End If

            'specify value according to export value type (double, int, ... )
            If propertyType Is GetType(Double) OrElse propertyType Is GetType(Double?) Then
                Dim spinEdit = TryCast(grid.RepositoryItems.Add("SpinEdit"), RepositoryItemSpinEdit)
                spinEdit.MinValue = -10000
                spinEdit.MaxValue = 10000
                spinEdit.IsFloatValue = True
                Me.Properties.RowEdit = spinEdit
                Me.Properties.Value = Me.TestValue.ValueDouble
            End If
            If propertyType Is GetType(Integer) OrElse propertyType Is GetType(Integer?) Then
                Dim spinEdit = TryCast(grid.RepositoryItems.Add("SpinEdit"), RepositoryItemSpinEdit)
                spinEdit.MinValue = -10000
                spinEdit.MaxValue = 10000
                spinEdit.IsFloatValue = False
                Me.Properties.RowEdit = spinEdit
                Me.Properties.Value = Me.TestValue.ValueInteger
            End If
            If propertyType is GetType(String) Then
                Dim textEdit = TryCast(grid.RepositoryItems.Add("TextEdit"), RepositoryItemTextEdit)
                Me.Properties.RowEdit = textEdit
                Me.Properties.Value = Me.TestValue.ValueText
            End If
            If propertyType.IsEnum Then
                ' Enum types get their entries from EnumTypeInfoHelper rather than from a property
                ' definition, but are wrapped and selected the same way as list properties.
                Dim values = EnumTypeInfoHelper.GetValuesByType(propertyType)

                Dim wrappedValues = New List (Of ListValueWrapper)
                values.ForEach(Sub(v) wrappedValues.Add(New ListValueWrapper(v)))
                Dim comboEdit = TryCast(grid.RepositoryItems.Add("ComboBoxEdit"), RepositoryItemComboBox)
                comboEdit.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
                comboEdit.Items.AddRange (wrappedValues.ToArray)
                Me.Properties.RowEdit = comboEdit
                ' Uses the same reference-based selection as list properties: the first item when
                ' ValueList is Nothing, and Nothing when no wrapper matches.
                Me.Properties.Value = IIf(Me.TestValue.ValueList Is Nothing, wrappedValues.FirstOrDefault, wrappedValues.FirstOrDefault (Function (ByVal v As ListValueWrapper) (v.Value Is Me.TestValue.ValueList)))
            End If
        End IF

        ' Copies the initial editor value back into the TestValue. For example, a list row whose
        ' ValueList was Nothing now holds the first list item, so NativeValue agrees with what the
        ' grid shows.
        Save
    End Sub


    Public Property TestValue As TestValue

    ''' <summary>
    ''' Converts the grid value with CDbl, CInt, CBool or CStr into the field chosen by the same
    ''' type rules as the constructor. CInt rounds halves to even, so 2.5 becomes 2 and 3.5 becomes
    ''' 4.
    ''' </summary>
    Public Sub Save()
        If Me.TestValue.ExportValue.ValueType = Export.EnumExportValueType.Property Then
            Dim propertyValue = CType(Me.TestValue.ExportValue, Export.ExportValueProperty)

            Select Case propertyValue.PropertyDefinition.PropertyType
                Case Common.Properties.EnumPropertyType.Float
                    Me.TestValue.ValueDouble = CDbl(Me.Properties.Value)
                Case Common.Properties.EnumPropertyType.Integer
                    Me.TestValue.ValueInteger = CInt (Me.Properties.Value)
                Case Common.Properties.EnumPropertyType.Check
                    Me.TestValue.ValueBoolean = CBool (Me.Properties.Value)
                Case Common.Properties.EnumPropertyType.List
                    ' Stores the wrapper's IEnumTypeInfo rather than the wrapper itself, so the
                    ' reference comparison in the constructor finds it again when the row is
                    ' rebuilt.
                    Me.TestValue.ValueList = CType (Me.Properties.Value, ListValueWrapper).Value
                Case Common.Properties.EnumPropertyType.Text
                    Me.TestValue.ValueText = CStr (Me.Properties.Value)
            End Select

        Else
            Dim teststepValue = CType(Me.TestValue.ExportValue, Export.ExportValueTestStep)
            ' Resolves the type the same way as NativeValue and the constructor.
            Dim propertyType As Type = teststepValue.ValueProperty.PropertyType
            'extract value type from next child property
            If teststepValue.ChildProperty IsNot Nothing Then
                propertyType = teststepValue.ChildProperty.PropertyType
            End If
            If teststepValue.NextChildProperty IsNot Nothing Then
                propertyType = teststepValue.NextChildProperty.PropertyType
            End If

            'specify value according to export value type (double, int, ... )
            If propertyType Is GetType(Double) OrElse propertyType Is GetType(Double?) Then
                Me.TestValue.ValueDouble = CDbl(Me.Properties.Value)
            End If
            If propertyType Is GetType(Integer) OrElse propertyType Is GetType(Integer?) Then
                Me.TestValue.ValueInteger = CInt (Me.Properties.Value)
            End If
            If propertyType is GetType(String) Then
                Me.TestValue.ValueText = CStr (Me.Properties.Value)
            End If
            If propertyType.IsEnum Then
                Me.TestValue.ValueList = CType (Me.Properties.Value, ListValueWrapper).Value
            End If
        End IF


    End Sub

End Class
End Namespace
