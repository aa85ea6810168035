/*
 * Builds a vertical-grid editor row for one test step property and keeps that property in sync
 * with the editor. The constructor chooses an editor from the definition's property type, adds a
 * new repository item for it to the grid, seeds the row with the matching typed value and listens
 * to the item's EditValueChanged. Each edit goes through SaveValue, which converts the editor
 * value back into the typed field, before ValueChanged is raised, so listeners read the stored
 * value.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraVerticalGrid;
using DevExpress.XtraVerticalGrid.Rows;
using Talratra.Testplan.Common.CustomProperties;

namespace Talratra.Testplan.Common.TestStep.UI;

public class PropertyRow : EditorRow
{
    public PropertyRow(TestStepProperty property, VGridControl grid)
    {
        PropertyValue = property;
        Properties.Caption = PropertyValue.Definition.DisplayName;

        // A property type that matches no case leaves the row with no editor and no value.
        switch (property.Definition.PropertyType)
        {
            case EnumPropertyType.Float:
                // A new repository item per row keeps its EditValueChanged handler tied to this
                // row; spin input is limited to -10000 through 10000.
                RepositoryItemSpinEdit spinEditFloat = grid.RepositoryItems.Add("SpinEdit") as RepositoryItemSpinEdit;
                spinEditFloat.MinValue = -10000;
                spinEditFloat.MaxValue = 10000;
                spinEditFloat.IsFloatValue = true;
                Properties.RowEdit = spinEditFloat;
                Properties.Value = PropertyValue.ValueDouble;

                spinEditFloat.EditValueChanged += EditControl_ValueChanged;
                break;

            case EnumPropertyType.Integer:
                RepositoryItemSpinEdit spinEditInteger = grid.RepositoryItems.Add("SpinEdit") as RepositoryItemSpinEdit;
                spinEditInteger.MinValue = -10000;
                spinEditInteger.MaxValue = 10000;
                spinEditInteger.IsFloatValue = false;
                Properties.RowEdit = spinEditInteger;
                Properties.Value = PropertyValue.ValueInteger;

                spinEditInteger.EditValueChanged += EditControl_ValueChanged;
                break;

            case EnumPropertyType.Check:
                RepositoryItemCheckEdit checkEdit = grid.RepositoryItems.Add("CheckEdit") as RepositoryItemCheckEdit;
                Properties.RowEdit = checkEdit;
                Properties.Value = PropertyValue.ValueBoolean;

                checkEdit.EditValueChanged += EditControl_ValueChanged;
                break;

            case EnumPropertyType.List:
                RepositoryItemComboBox comboEdit = grid.RepositoryItems.Add("ComboBoxEdit") as RepositoryItemComboBox;
                // With typing disabled, only the definition's ListValues can be picked, which is
                // what SaveValue relies on when it casts to ListValueDefinition.
                comboEdit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
                comboEdit.Items.AddRange(PropertyValue.Definition.ListValues.ToArray());
                Properties.RowEdit = comboEdit;
                Properties.Value = PropertyValue.ValueList;

                comboEdit.EditValueChanged += EditControl_ValueChanged;
                break;

            case EnumPropertyType.Text:
                RepositoryItemTextEdit textEdit = grid.RepositoryItems.Add("TextEdit") as RepositoryItemTextEdit;
                Properties.RowEdit = textEdit;
                Properties.Value = PropertyValue.ValueText;

                textEdit.EditValueChanged += EditControl_ValueChanged;
                break;
        }
    }
    private void EditControl_ValueChanged(object sender, EventArgs e)
    {
        DevExpress.XtraEditors.BaseEdit editControl = sender as DevExpress.XtraEditors.BaseEdit;

        SaveValue(editControl.EditValue);

        if (ValueChanged != null)
        {
            ValueChanged();
        }
    }

    /// <summary>
    /// SaveValue writes into this object directly, so edits show up on the instance the caller
    /// passed in.
    /// </summary>
    public TestStepProperty PropertyValue { get; private set; }

    private void SaveValue(object value)
    {
        switch (PropertyValue.Definition.PropertyType)
        {
            case EnumPropertyType.Text:
                PropertyValue.ValueText = value as string;
                break;

            case EnumPropertyType.Integer:
                var intvalue = 0;

                // An empty editor stores null, and a value whose string form does not parse as int
                // also stores null instead of keeping the old number; a spin value of 42 is stored
                // as 42.
                if (value == null)
                {
                    PropertyValue.ValueInteger = null;
                }
                else if (int.TryParse(value.ToString(), out intvalue))
                {
                    PropertyValue.ValueInteger = intvalue;
                }
                else
                {
                    PropertyValue.ValueInteger = null;
                }

                break;

            case EnumPropertyType.Float:
                var doublevalue = 0d;

                // A null editor value clears ValueDouble; otherwise the value's string form is
                // parsed using the current culture.
                if (value == null)
                {
                    PropertyValue.ValueDouble = null;
                }
                else if (double.TryParse(value.ToString(), out doublevalue))
                {
                    PropertyValue.ValueDouble = doublevalue;
                }
                else
                {
                    PropertyValue.ValueDouble = doublevalue;
                }

                break;

            case EnumPropertyType.List:
                // Any selection that is not a ListValueDefinition is stored as null.
                PropertyValue.ValueList = value as ListValueDefinition;
                break;

            case EnumPropertyType.Check:
                if (value == null)
                {
                    PropertyValue.ValueBoolean = null;
                }
                else
                {
                    PropertyValue.ValueBoolean = (bool)value;
                }

                break;
        }
    }
    
    /// <summary>
    /// Raised after each edit is stored; it passes no arguments, so handlers read PropertyValue.
    /// </summary>
    public event ValueChangedHandler ValueChanged;

    public delegate void ValueChangedHandler();
}
