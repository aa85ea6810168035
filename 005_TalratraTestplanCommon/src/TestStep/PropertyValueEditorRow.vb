' Creates a vertical-grid editor row for one test step property. The caption comes from the
' property's definition. The property type decides which repository editor the row gets and which
' typed value it starts with. The property object is kept on the row in PropertyValue.
Imports System.Collections.Generic
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Container


Namespace Talratra.Testplan.Common.TestStep
    Public Class PropertyValueEditorRow
        Inherits EditorRow
        Public Property PropertyValue As TestStepProperty
        Public Sub New(value As TestStepProperty, grid As VGridControl)
            MyBase.New()
            PropertyValue = value
            Properties.Caption = PropertyValue.Definition.DisplayName
            ' A property type not listed here leaves the row with no RowEdit and no Value
            ' assigned.
            Select Case PropertyValue.Definition.PropertyType
                Case Global.Talratra.Testplan.Common.Properties.EnumPropertyType.Float
                    ' Each editor is created through the grid's RepositoryItems by its registered
                    ' editor name, so every row built adds a new repository item to that grid.
                    Dim re As RepositoryItemSpinEdit = TryCast(grid.RepositoryItems.Add("SpinEdit"), RepositoryItemSpinEdit)
                    ' Both numeric types get the same fixed range of -10000 to 10000, regardless
                    ' of the property definition.
                    re.MinValue = -10000
                    re.MaxValue = 10000
                    re.IsFloatValue = True
                    Properties.RowEdit = re
                    Properties.Value = PropertyValue.ValueDouble
                Case Global.Talratra.Testplan.Common.Properties.EnumPropertyType.Integer
                    Dim re As RepositoryItemSpinEdit = TryCast(grid.RepositoryItems.Add("SpinEdit"), RepositoryItemSpinEdit)
                    re.MinValue = -10000
                    re.MaxValue = 10000
                    ' IsFloatValue set to False limits this spin editor to whole numbers.
                    re.IsFloatValue = False
                    Properties.RowEdit = re
                    Properties.Value = PropertyValue.ValueInteger
                Case Global.Talratra.Testplan.Common.Properties.EnumPropertyType.Check
                    Dim re As RepositoryItemCheckEdit = TryCast(grid.RepositoryItems.Add("CheckEdit"), RepositoryItemCheckEdit)
                    Properties.RowEdit = re
                    Properties.Value = PropertyValue.ValueBoolean
                Case Global.Talratra.Testplan.Common.Properties.EnumPropertyType.List
                    Dim re As RepositoryItemComboBox = TryCast(grid.RepositoryItems.Add("ComboBoxEdit"), RepositoryItemComboBox)
                    ' Disabling the text editor makes the combo pick-only, so users can choose
                    ' only among the definition's ListValues.
                    re.TextEditStyle = TextEditStyles.DisableTextEditor
                    re.Items.AddRange(PropertyValue.Definition.ListValues.ToArray)
                    Properties.RowEdit = re
                    Properties.Value = PropertyValue.ValueList
                Case Global.Talratra.Testplan.Common.Properties.EnumPropertyType.Text
                    Dim re As RepositoryItemTextEdit = TryCast(grid.RepositoryItems.Add("TextEdit"), RepositoryItemTextEdit)
                    Properties.RowEdit = re
                    Properties.Value = PropertyValue.ValueText
            End Select

        End Sub
    End Class
End Namespace
