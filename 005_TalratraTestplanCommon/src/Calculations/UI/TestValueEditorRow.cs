/*
 * Builds a vertical-grid row that edits one TestValue. The constructor picks an editor from the
 * grid's repository by the kind of value. Property values use the property definition's type.
 * Test-step values use the CLR type of the deepest non-null link in ValueProperty, ChildProperty
 * and NextChildProperty. It seeds the row from the matching TestValue field and then calls Save,
 * which reads the row back by the same type rules. Save is public, so it can also be called after
 * the user edits the row.
 */
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraVerticalGrid;
using DevExpress.XtraVerticalGrid.Rows;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Export;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.Calculations.UI
{
    public class TestValueEditorRow : EditorRow
    {
        #region properties

        /// <summary>
        /// The value shown in this row; the constructor sets it and Save writes into it.
        /// </summary>
        public TestValue TestValue { get; set; }

        #endregion

        #region constructors

        /// <summary>
        /// Each row adds its own new repository item to grid.RepositoryItems, so no two rows share
        /// an editor instance.
        /// </summary>
        public TestValueEditorRow(TestValue value, VGridControl grid) : base()
        {
            TestValue = value;
            Properties.Caption = value.ExportValue.DisplayName;

            // Only the Property kind is cast to ExportValueProperty. Every other ValueType goes to
            // the else branch and is cast to ExportValueTestStep, which throws
            // InvalidCastException if the object is of another class.
            if (value.ExportValue.ValueType == EnumExportValueType.Property)
            {
                RepositoryItemSpinEdit spinEdit;
                ExportValueProperty prop = (ExportValueProperty)TestValue.ExportValue;
                EnumPropertyType propType = prop.PropertyDefinition.PropertyType;
                // A PropertyType that matches no case leaves RowEdit unset and Value null, and
                // Save's switch then skips it too.
                switch (propType)
                {
                    case EnumPropertyType.Float:
                        spinEdit = grid.RepositoryItems.Add("SpinEdit") as RepositoryItemSpinEdit;
                        // Both spin editors in this branch limit input to the range -10000 to
                        // 10000.
                        spinEdit.MinValue = -10000;
                        spinEdit.MaxValue = 10000;
                        spinEdit.IsFloatValue = true;
                        Properties.RowEdit = spinEdit;
                        Properties.Value = TestValue.ValueDouble;
                        break;
                    case EnumPropertyType.Integer:
                        spinEdit = grid.RepositoryItems.Add("SpinEdit") as RepositoryItemSpinEdit;
                        spinEdit.MinValue = -10000;
                        spinEdit.MaxValue = 10000;
                        spinEdit.IsFloatValue = false;
                        Properties.RowEdit = spinEdit;
                        Properties.Value = TestValue.ValueInteger;
                        break;
                    case EnumPropertyType.Check:
                        RepositoryItemCheckEdit checkEdit = grid.RepositoryItems.Add("CheckEdit") as RepositoryItemCheckEdit;
                        Properties.RowEdit = checkEdit;
                        Properties.Value = TestValue.ValueBoolean;
                        break;
                    case EnumPropertyType.List:
                        // Each list entry is wrapped in a ListValueWrapper, so the selected combo
                        // item can be read back through its Value in Save.
                        var tmpValues = new List<ListValueWrapper>();
                        RepositoryItemComboBox repoComboBox = grid.RepositoryItems.Add("ComboBoxEdit") as RepositoryItemComboBox;
                        prop.PropertyDefinition.ListValues.ForEach(v => tmpValues.Add(new ListValueWrapper(v)));
                        // With the text editor disabled, the user can only pick an existing item,
                        // so Value holds a ListValueWrapper or null.
                        repoComboBox.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
                        repoComboBox.Items.AddRange(tmpValues.ToArray());
                        Properties.RowEdit = repoComboBox;
                        // With no stored choice, the first item is preselected, or null for an
                        // empty list. Otherwise the stored value is matched with ==, for example
                        // ListValues A,B with ValueList B selects B's wrapper, and no match gives
                        // null.
                        Properties.Value = TestValue.ValueList == null ? tmpValues.FirstOrDefault() : tmpValues.FirstOrDefault(v => v.Value == TestValue.ValueList);
                        break;
                    case EnumPropertyType.Text:
                        RepositoryItemTextEdit textEdit = grid.RepositoryItems.Add("TextEdit") as RepositoryItemTextEdit;
                        Properties.RowEdit = textEdit;
                        Properties.Value = TestValue.ValueText;
                        break;
                }
            }
            else
            {
                ExportValueTestStep exval = (ExportValueTestStep)TestValue.ExportValue;
                // The later checks override the earlier ones. For example, ValueProperty int,
                // ChildProperty null and NextChildProperty string resolve to string.
                Type propertyType = exval.ValueProperty.PropertyType;
                if (exval.ChildProperty != null) propertyType = exval.ChildProperty.PropertyType;
                if (exval.NextChildProperty != null) propertyType = exval.NextChildProperty.PropertyType;

                // These are independent checks rather than a switch. A type matching none of them,
                // such as bool, leaves the row with no editor and no value.
                if (propertyType == typeof(double) || propertyType == typeof(double?))
                {
                    RepositoryItemSpinEdit spinEdit = (RepositoryItemSpinEdit)grid.RepositoryItems.Add("SpinEdit");
                    // The limits are written as decimal literals because the spin editor's
                    // MinValue and MaxValue are decimal.
                    spinEdit.MinValue = -10000.0M;
                    spinEdit.MaxValue = 10000.0M;
                    spinEdit.IsFloatValue = true;
                    Properties.RowEdit = spinEdit;
                    Properties.Value = TestValue.ValueDouble;
                }

                if (propertyType == typeof(int) || propertyType == typeof(int?))
                {
                    RepositoryItemSpinEdit spinEdit = (RepositoryItemSpinEdit)grid.RepositoryItems.Add("SpinEdit");
                    spinEdit.MinValue = -10000.0M;
                    spinEdit.MaxValue = 10000.0M;
                    spinEdit.IsFloatValue = false;
                    Properties.RowEdit = spinEdit;
                    Properties.Value = TestValue.ValueInteger;
                }

                if (propertyType == typeof(string))
                {
                    RepositoryItemTextEdit textEdit = (RepositoryItemTextEdit)grid.RepositoryItems.Add("TextEdit");
                    Properties.RowEdit = textEdit;
                    Properties.Value = TestValue.ValueText;
                }

                if (propertyType.IsEnum)
                {
                    // Enum choices come from EnumTypeInfoHelper and are wrapped like the property
                    // list values, so the same preselection and Save logic applies.
                    List<IEnumTypeInfo> values = EnumTypeInfoHelper.GetValuesByType(propertyType);
                    var tmpValues = new List<ListValueWrapper>();
                    values.ForEach(v => tmpValues.Add(new ListValueWrapper(v)));
                    RepositoryItemComboBox repoComboBox = (RepositoryItemComboBox)grid.RepositoryItems.Add("ComboBoxEdit");
                    repoComboBox.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
                    repoComboBox.Items.AddRange(tmpValues.ToArray());
                    Properties.RowEdit = repoComboBox;
                    Properties.Value = TestValue.ValueList == null ? tmpValues.FirstOrDefault() : tmpValues.FirstOrDefault(v => v.Value == TestValue.ValueList);
                }
            }

            // Writing back at once normalises TestValue to what the row shows. For example, a null
            // ValueList becomes the Value of the preselected first item.
            Save();
        }

        #endregion

        #region methods

        /// <summary>
        /// Copies the edited value back into TestValue by the same type rules the constructor used;
        /// numbers are converted, as the spin editor holds a decimal after an edit.
        /// </summary>
        public void Save()
        {
            if (TestValue.ExportValue.ValueType == EnumExportValueType.Property)
            {
                EnumPropertyType propType = ((ExportValueProperty)TestValue.ExportValue).PropertyDefinition.PropertyType;
                switch (propType)
                {
                    case EnumPropertyType.Float:
                        // The value is converted, so the boxed decimal the spin editor holds after
                        // editing is accepted as well as a boxed double.
                        TestValue.ValueDouble = Convert.ToDouble(Properties.Value);
                        break;
                    case EnumPropertyType.Integer:
                        // Convert.ToInt32 turns a null object into 0 and rounds a decimal to the
                        // nearest even integer, so 2.5 becomes 2.
                        TestValue.ValueInteger = Convert.ToInt32(Properties.Value);
                        break;
                    case EnumPropertyType.Check:
                        // A direct cast, because the check editor holds a boxed bool.
                        TestValue.ValueBoolean = (bool)Properties.Value;
                        break;
                    case EnumPropertyType.List:
                        ListValueWrapper lvw = Properties.Value as ListValueWrapper;
                        TestValue.ValueList = lvw.Value;
                        break;
                    case EnumPropertyType.Text:
                        TestValue.ValueText = Properties.Value.ToString();
                        break;
                }
            }
            else
            {
                ExportValueTestStep exval = (ExportValueTestStep)TestValue.ExportValue;
                // This type resolution repeats the constructor's and must stay in step with it.
                // Otherwise Save would read a value the editor was never set up for.
                Type propertyType = exval.ValueProperty.PropertyType;
                if (exval.ChildProperty != null) propertyType = exval.ChildProperty.PropertyType;
                if (exval.NextChildProperty != null) propertyType = exval.NextChildProperty.PropertyType;

                if (propertyType == typeof(double) || propertyType == typeof(double?))
                {
                    TestValue.ValueDouble = Convert.ToDouble(Properties.Value);
                }
                if (propertyType == typeof(int) || propertyType == typeof(int?))
                {
                    TestValue.ValueInteger = Convert.ToInt32(Properties.Value);
                }
                if (propertyType == typeof(string))
                {
                    TestValue.ValueText = Properties.Value.ToString();
                }
                if (propertyType.IsEnum)
                {
                    ListValueWrapper wr = Properties.Value as ListValueWrapper;
                    TestValue.ValueList = wr.Value;
                }
            }
        }

        #endregion
    }
}
