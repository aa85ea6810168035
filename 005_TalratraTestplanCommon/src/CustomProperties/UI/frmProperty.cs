/*
 * Dialog for editing a custom property definition: display name, calculation name, property type,
 * test step type and, for list-typed properties, an ordered set of list values. Init copies a
 * PropertyDefinition into the controls and into _values, which is the grid's data source. The
 * caller reads the result back through the public properties after the dialog closes. Value edits
 * change _values or its ListValueDefinition objects in place and then refresh the grid, which the
 * designer sorts ascending by Rank. UpdateButtonStatus runs after each change to enable buttons by
 * property type and focused row.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Base;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.TestStep;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.CustomProperties.UI
{
    public partial class frmProperty : XtraFormExt
    {
        /// <summary>
        /// When true, the test step type combo is disabled and Init leaves it on the Undefined
        /// entry, so TestStepType returns Undefined.
        /// </summary>
        private readonly bool _valueMode;
        private readonly SettingsHandler _formSettings;

        private readonly List<TestStepTypeInfo> _testStepTypes = new List<TestStepTypeInfo>();

        /// <summary>
        /// Backing list bound to the grid; it persists while the property type is switched away
        /// from List and back.
        /// </summary>
        private readonly List<ListValueDefinition> _values = new List<ListValueDefinition>();

        public frmProperty(SettingsHandler formSettings, bool valueMode)
        {
            _formSettings = formSettings;
            _valueMode = valueMode;

            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.Property";

            base.InitializeComponent();
            InitializeComponent();
            Icon = Resources.logo;
            // Setting SelectedIndex here does not run CmbPropertyType_SelectedIndexChanged,
            // because the handlers are attached further down.
            cmbPropertyType.Properties.Items.AddRange(PropertyTypeInfo.List);
            cmbPropertyType.SelectedIndex = 0;

            // The Undefined entry goes first so index 0, the default selection, means no test step
            // type.
            _testStepTypes.Add(new TestStepTypeInfo(Resources.TestStepType_Undefined, EnumTestStepType.Undefined));
            _testStepTypes.AddRange(TestStepTypeInfo.GetList());
            cmbTestStepType.Properties.Items.AddRange(_testStepTypes);
            cmbTestStepType.SelectedIndex = 0;
            cmbTestStepType.Enabled = !valueMode;

            // Events
            btnMoveUp.Click += BtnMoveUp_Click;
            btnMoveDown.Click += BtnMoveDown_Click;
            btnNewValue.Click += BtnNewValue_Click;
            btnEditValue.Click += BtnEditValue_Click;
            btnDeleteValue.Click += BtnDeleteValue_Click;
            gridView.FocusedRowObjectChanged += GridView_FocusedRowObjectChanged;
            cmbPropertyType.SelectedIndexChanged += CmbPropertyType_SelectedIndexChanged;
            txtDisplayName.TextChanged += TxtDisplayName_TextChanged;
            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;

            // No data source is bound yet, so only the New button can be enabled, and only if the
            // first property type is List.
            UpdateButtonStatus();
        }

        public void Init(PropertyDefinition propertyDefinition)
        {
            txtDisplayName.Text = propertyDefinition.DisplayName;
            txtCalculationName.Text = propertyDefinition.CalculationName;
            // Values are appended to _values rather than replacing it. Assigning SelectedItem
            // below runs the type-change handler: for a List type it seeds a placeholder only if
            // this list is empty, and for any other type it unbinds the grid.
            _values.AddRange(propertyDefinition.ListValues);
            gridControl.DataSource = _values;
            cmbPropertyType.SelectedItem = PropertyTypeInfo.GetByType(propertyDefinition.PropertyType);
            if (!_valueMode)
            {
                // Matched by enum value, since _testStepTypes holds its own TestStepTypeInfo
                // instances.
                cmbTestStepType.SelectedItem =
                    _testStepTypes.FirstOrDefault(t => t.TestStepType == propertyDefinition.TestStepType);
            }

            UpdateButtonStatus();
        }

        public string DisplayName => txtDisplayName.Text;
        public string CalculationName => txtCalculationName.Text;
        public EnumPropertyType PropertyType => (cmbPropertyType.SelectedItem as PropertyTypeInfo).PropertyType;
        public EnumTestStepType TestStepType => (cmbTestStepType.SelectedItem as TestStepTypeInfo).TestStepType;
        public List<ListValueDefinition> ListValues
        {
            get
            {
                // Read through the grid rather than _values so the result follows display order,
                // ascending Rank; it is empty when the grid is unbound.
                var values = new List<ListValueDefinition>();
                for (var i = 0; i < gridView.RowCount; i++)
                {
                    values.Add((ListValueDefinition)gridView.GetRow(i));
                }

                return values;
            }
        }

        private void BtnNewValue_Click(object sender, EventArgs e)
        {
            var frm = new frmListValue(_formSettings);
            if (frm.ShowDialog() == DialogResult.OK)
            {
                // The Id comes from GetNextId, and Rank = RowCount + 1 puts the value last; with
                // ranks 1..3 the new value gets 4 and becomes the focused last row.
                var newValue = new ListValueDefinition
                {
                    Id = GetNextId(),
                    IsUndefinedValue = false,
                    Rank = gridView.RowCount + 1,
                    DisplayName = frm.DisplayName
                };

                _values.Add(newValue);

                gridControl.RefreshDataSource();
                gridView.FocusedRowHandle = gridView.RowCount - 1;
            }
            frm.Dispose();
        }

        private void BtnEditValue_Click(object sender, EventArgs e)
        {
            // The object is edited in place, so the change is already in _values; RefreshRow only
            // redraws the row.
            var rowHandle = gridView.GetSelectedRows()[0];
            if (!(gridView.GetRow(rowHandle) is ListValueDefinition definition))
            {
                return;
            }

            var frm = new frmListValue(_formSettings);
            frm.Init(definition);
            if (frm.ShowDialog() == DialogResult.OK)
            {
                definition.DisplayName = frm.DisplayName;
                gridView.RefreshRow(rowHandle);
            }
            frm.Dispose();
        }

        private void BtnDeleteValue_Click(object sender, EventArgs e)
        {
            var value = gridView.GetRow(gridView.GetSelectedRows()[0]) as ListValueDefinition;

            if (XtraMessageBox.Show(Resources.Msg_ConfirmDeleteValue, Resources.Msg_TitleQuestion, 
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                // UpdateRank closes the gap: deleting rank 2 from 1,2,3,4 leaves 1,3,4, renumbered
                // to 1,2,3.
                _values.Remove(value);
                UpdateRank();
                gridControl.RefreshDataSource();
            }
        }

        private void BtnOK_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
            Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private void TxtDisplayName_TextChanged(object sender, EventArgs e)
        {
            // OK is enabled only while the display name is non-empty.
            btnOK.Enabled = txtDisplayName.Text.Length > 0;
        }

        private void CmbPropertyType_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (!(cmbPropertyType.SelectedItem is PropertyTypeInfo info))
            {
                return;
            }

            // A List type with no values is seeded with an Undefined placeholder (Id 0, Rank 1)
            // flagged IsUndefinedValue, which UpdateButtonStatus keeps undeletable.
            if (info.PropertyType == EnumPropertyType.List)
            {
                if (_values.Count == 0)
                {
                    var value = new ListValueDefinition
                    {
                        Id = 0,
                        DisplayName = Resources.TestStepType_Undefined,
                        Rank = 1,
                        IsUndefinedValue = true
                    };
                    _values.Add(value);
                }

                gridControl.DataSource = _values;
                gridControl.RefreshDataSource();
            }
            else
            {
                // Unbinding hides the values but keeps _values, so ListValues returns an empty
                // list for non-List types.
                gridControl.DataSource = null;
            }

            UpdateButtonStatus();
        }

        private void GridView_FocusedRowObjectChanged(object sender, FocusedRowObjectChangedEventArgs e)
        {
            UpdateButtonStatus();
        }

        private void BtnMoveUp_Click(object sender, EventArgs e)
        {
            var selectedRow = gridView.GetSelectedRows()[0];
            var definition = gridView.GetRow(selectedRow) as ListValueDefinition;
            // The guard returns when either row is missing, such as above the first row.
            var previous = gridView.GetRow(selectedRow - 1) as ListValueDefinition;
            if (definition == null || previous == null)
            {
                return;
            }

            // Swapping ranks reorders the rows because the grid sorts by Rank. For example, a
            // selected row with rank 3 and a row above with rank 2 trade ranks, and focus follows
            // to the row above.
            var rank = definition.Rank;
            definition.Rank = previous.Rank;
            previous.Rank = rank;
            UpdateRank();

            gridView.FocusedRowHandle = selectedRow - 1;
            UpdateButtonStatus();
        }

        private void BtnMoveDown_Click(object sender, EventArgs e)
        {
            var selectedRow = gridView.GetSelectedRows()[0];
            var definition = gridView.GetRow(selectedRow) as ListValueDefinition;
            // Mirror of BtnMoveUp_Click, using the row below.
            var next = gridView.GetRow(selectedRow + 1) as ListValueDefinition;
            if (definition == null || next == null)
            {
                return;
            }

            var rank = definition.Rank;
            definition.Rank = next.Rank;
            next.Rank = rank;
            UpdateRank();

            gridView.FocusedRowHandle = selectedRow + 1;
            UpdateButtonStatus();
        }

        /// <summary>
        /// Renumbers ranks to 1..n in current rank order, removing gaps; OrderBy is stable, so
        /// equal ranks keep their list order.
        /// </summary>
        private void UpdateRank()
        {
            var rank = 1;
            foreach (var definition in _values.OrderBy(d => d.Rank))
            {
                definition.Rank = rank;
                rank++;
            }

            gridControl.RefreshDataSource();
        }

        private void UpdateButtonStatus()
        {
            var info = cmbPropertyType.SelectedItem as PropertyTypeInfo;
            btnNewValue.Enabled = info != null && info.PropertyType == EnumPropertyType.List;
            // -1 stands for no selection; both move checks reject it explicitly, alongside the
            // first-row and last-row limits.
            var selectedRow = gridView.SelectedRowsCount > 0 ? gridView.GetSelectedRows()[0] : -1;
            var definition = gridView.GetRow(selectedRow) as ListValueDefinition;
            btnEditValue.Enabled = definition != null;
            btnDeleteValue.Enabled = definition != null && !definition.IsUndefinedValue;
            btnMoveDown.Enabled = definition != null && selectedRow != gridView.RowCount - 1 && selectedRow != -1;
            btnMoveUp.Enabled = definition != null && selectedRow != 0 && selectedRow != -1;
        }

        /// <summary>
        /// Returns the highest Id among the grid rows plus one, but never below 0. With Ids 0, 2
        /// and 5 it returns 6. With no rows, maxValue stays int.MinValue, so maxValue + 1 is
        /// negative and the result is 0.
        /// </summary>
        private int GetNextId()
        {
            var id = 0;
            var maxValue = int.MinValue;
            for (var i = 0; i < gridView.RowCount; i++)
            {
                maxValue = Math.Max((gridView.GetRow(i) as ListValueDefinition).Id, maxValue);
            }

            return Math.Max(id, maxValue + 1);
        }
    }
}
