/*
 * Shows a list of test step properties in a two-column grid and writes each edit straight back
 * into those same property objects. DisplayData rebuilds the rows and swaps the value cell for a
 * check box or combo box cell where the property type needs one. While it does so, _isLoading is
 * set so that the cell values it writes are not taken as user edits. Grid_CellValueChanged finds a
 * row's property by row index, converts the cell value by property type and raises RowChanged. The
 * rows must therefore stay in the order of the list given to DisplayData.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using Talratra.Testplan.Common.CustomProperties;

namespace Talratra.Testplan.Common.TestStep.UI
{
    /// <summary>
    /// Grid of a test step's custom properties: one row per property, its value edited in place
    /// (text, number, check box or list entry, by property type).
    /// </summary>
    public class uctProperties : UserControl
    {
        public delegate void RowChangedHandler();
        public event RowChangedHandler RowChanged;

        private readonly DataGridView _grid = new DataGridView
        {
            Dock = DockStyle.Fill, AllowUserToAddRows = false, AllowUserToDeleteRows = false, RowHeadersVisible = false,
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, EditMode = DataGridViewEditMode.EditOnEnter
        };
        private List<TestStepProperty> _properties = new List<TestStepProperty>();
        private bool _isLoading;

        public uctProperties()
        {
            _grid.Columns.Add(new DataGridViewTextBoxColumn { Name = "colName", HeaderText = "Property", ReadOnly = true });
            _grid.Columns.Add(new DataGridViewTextBoxColumn { Name = "colValue", HeaderText = "" });
            Controls.Add(_grid);
            _grid.CellValueChanged += Grid_CellValueChanged;
            _grid.CurrentCellDirtyStateChanged += (s, e) =>
            {
                // A check box cell reports CellValueChanged only after its edit is committed, so
                // committing as soon as it turns dirty makes a click reach the property at once
                // rather than when the cell loses focus.
                if (_grid.IsCurrentCellDirty && _grid.CurrentCell is DataGridViewCheckBoxCell) _grid.CommitEdit(DataGridViewDataErrorContexts.Commit);
            };
        }

        /// <summary>
        /// The grid edits the given property objects themselves.
        /// </summary>
        public void DisplayData(List<TestStepProperty> properties)
        {
            _isLoading = true;
            _properties = properties;
            _grid.Rows.Clear();
            foreach (TestStepProperty property in properties)
            {
                // The value cell starts empty. The switch below either fills this default text
                // cell or replaces it with a cell of the right kind.
                int index = _grid.Rows.Add(property.Definition.DisplayName, null);
                DataGridViewRow row = _grid.Rows[index];
                switch (property.Definition.PropertyType)
                {
                    case EnumPropertyType.Check:
                        row.Cells[1] = new DataGridViewCheckBoxCell { Value = property.ValueBoolean ?? false };
                        break;
                    case EnumPropertyType.List:
                        var cell = new DataGridViewComboBoxCell();
                        cell.Items.AddRange(property.Definition.ListValues.Select(v => v.DisplayName).ToArray());
                        row.Cells[1] = cell;
                        // The value is set once the cell has its items. A property without a list
                        // value gives null, which leaves the cell empty.
                        cell.Value = property.ValueList?.DisplayName;
                        break;
                    case EnumPropertyType.Integer:
                        // Numbers are shown as text and parsed back in Grid_CellValueChanged. A
                        // null number gives an empty cell.
                        row.Cells[1].Value = property.ValueInteger?.ToString();
                        break;
                    case EnumPropertyType.Float:
                        // Formatted with the current culture, the same culture
                        // Grid_CellValueChanged parses with, so a shown value reads back
                        // unchanged.
                        row.Cells[1].Value = property.ValueDouble?.ToString(CultureInfo.CurrentCulture);
                        break;
                    default:
                        row.Cells[1].Value = property.ValueText;
                        break;
                }
            }
            _isLoading = false;
        }

        /// <summary>
        /// Text that does not parse as a number clears the number.
        /// </summary>
        private void Grid_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // Header rows and the read-only name column are skipped. e.RowIndex can index
            // _properties because DisplayData added the rows in list order.
            if (_isLoading || e.RowIndex < 0 || e.ColumnIndex != 1) return;
            TestStepProperty property = _properties[e.RowIndex];
            object value = _grid.Rows[e.RowIndex].Cells[1].Value;
            string text = Convert.ToString(value);
            switch (property.Definition.PropertyType)
            {
                case EnumPropertyType.Check:
                    // An unchecked or empty cell yields false, so this step never sets
                    // ValueBoolean to null.
                    property.ValueBoolean = value is bool b && b;
                    break;
                case EnumPropertyType.List:
                    // Entries are matched by display name. Text with no matching entry sets
                    // ValueList to null, and when two entries share a display name the first one
                    // wins.
                    property.ValueList = property.Definition.ListValues.FirstOrDefault(v => v.DisplayName == text);
                    break;
                case EnumPropertyType.Integer:
                    // For example, "12" gives 12, while "12.5" or "" gives null.
                    property.ValueInteger = int.TryParse(text, out int i) ? i : (int?)null;
                    break;
                case EnumPropertyType.Float:
                    // With a German culture "1,5" gives 1.5. Text that is not a number gives null.
                    property.ValueDouble = double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, out double d) ? d : (double?)null;
                    break;
                default:
                    property.ValueText = text;
                    break;
            }
            // Raised after every handled edit, including one whose text did not parse.
            RowChanged?.Invoke();
        }
    }
}
