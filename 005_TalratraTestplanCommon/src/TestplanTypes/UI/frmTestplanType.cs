/*
 * Edits one TestplanType through a two-column table of labelled fields. The first Init fills the
 * layer, symbol and tolerance class lists and preselects the first symbol. The second Init calls
 * the first and then shows an existing type, finding its symbol and class among the given lists.
 * Every field change reruns UpdateButtonStatus, which ties the class list to the check box and
 * decides whether OK is enabled. Save copies the fields into a type object that the caller passes
 * in.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Forms;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestplanTypes.UI
{
    /// <summary>
    /// Dialog for a test plan type: display name, layer, stamp symbol and the optional common
    /// tolerance class. OK needs a name, a layer and a symbol.
    /// </summary>
    public class frmTestplanType : XtraFormExt
    {
        private readonly TextBox _name = new TextBox { Name = "txtDisplayName", Dock = DockStyle.Fill };
        private readonly ComboBox _layer = new ComboBox { Name = "cmbLayer", Dock = DockStyle.Fill };
        private readonly ComboBox _symbol = new ComboBox { Name = "cmbSymbol", Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly CheckBox _addClass = new CheckBox { Name = "chkAddToleranceClass", Dock = DockStyle.Fill, Text = "Common tolerance class" };
        private readonly ComboBox _class = new ComboBox { Name = "cmbToleranceClass", Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly Button _ok;

        public frmTestplanType(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.TestplanType";
            base.InitializeComponent();
            var table = new TableLayoutPanel { ColumnCount = 2, RowCount = 4, Padding = new Padding(8) };
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 150));
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100));
            table.Controls.Add(new Label { Text = "Name", Dock = DockStyle.Fill }, 0, 0);
            table.Controls.Add(_name, 1, 0);
            table.Controls.Add(new Label { Text = "Layer", Dock = DockStyle.Fill }, 0, 1);
            table.Controls.Add(_layer, 1, 1);
            table.Controls.Add(new Label { Text = "Symbol", Dock = DockStyle.Fill }, 0, 2);
            table.Controls.Add(_symbol, 1, 2);
            // The check box sits in the label column, where it acts as the label of the class list
            // beside it.
            table.Controls.Add(_addClass, 0, 3);
            table.Controls.Add(_class, 1, 3);
            _ok = DialogLayout.Build(this, Properties.Resources.Options_Section_TestplanTypes, table, 420, 170);
            _name.TextChanged += (s, e) => UpdateButtonStatus();
            _layer.TextChanged += (s, e) => UpdateButtonStatus();
            _symbol.SelectedIndexChanged += (s, e) => UpdateButtonStatus();
            _addClass.CheckedChanged += (s, e) => UpdateButtonStatus();
            _class.SelectedIndexChanged += (s, e) => UpdateButtonStatus();
        }

        public void Init(List<string> layers, List<SymbolDefinition> symbols, List<ClassDefinition> toleranceClasses)
        {
            _layer.Items.Clear();
            _layer.Items.AddRange(layers.ToArray());
            _symbol.Items.Clear();
            _symbol.Items.AddRange(symbols.ToArray());
            _class.Items.Clear();
            _class.Items.AddRange(toleranceClasses.ToArray());
            // A new type starts with the first symbol selected, so that field already counts as
            // filled.
            if (_symbol.Items.Count > 0) _symbol.SelectedIndex = 0;
            UpdateButtonStatus();
        }

        public void Init(TestplanType testplanType, List<string> layers, List<SymbolDefinition> symbols, List<ClassDefinition> toleranceClasses)
        {
            Init(layers, symbols, toleranceClasses);
            _name.Text = testplanType.DisplayName;
            // The layer box is editable, so a layer that is not in the list is kept as typed text.
            _layer.Text = testplanType.Layer;
            // Symbols are matched by reference or by Id, so a symbol object loaded apart from the
            // list still finds its entry.
            _symbol.SelectedItem = symbols.FirstOrDefault(s => s == testplanType.SymbolDefinition || s.Id == testplanType.SymbolDefinition?.Id);
            _addClass.Checked = testplanType.AddToleranceClass;
            // Classes are matched by name. A name that is not in the list leaves no class
            // selected.
            _class.SelectedItem = toleranceClasses.FirstOrDefault(c => c.Name == testplanType.DefaultToleranceClass?.Name);
            UpdateButtonStatus();
        }

        /// <summary>
        /// The key is not touched; the caller gives new types their key.
        /// </summary>
        public void Save(TestplanType testplanType)
        {
            testplanType.DisplayName = _name.Text;
            testplanType.Layer = _layer.Text;
            testplanType.SymbolDefinition = _symbol.SelectedItem as SymbolDefinition;
            // A checked box with no class selected stores false, so AddToleranceClass is never
            // saved as true without a class.
            testplanType.AddToleranceClass = _addClass.Checked && _class.SelectedItem != null;
            // When no class is added, the stored class is cleared, so an unchecked type keeps no
            // leftover class from earlier.
            testplanType.DefaultToleranceClass = testplanType.AddToleranceClass ? _class.SelectedItem as ClassDefinition : null;
        }

        private void UpdateButtonStatus()
        {
            // A disabled class list keeps its selection, but Save ignores that selection while the
            // box is unchecked.
            _class.Enabled = _addClass.Checked;
            // Name and layer count only if they hold more than spaces, so a name of "  " keeps OK
            // disabled. A class is required only while the check box is checked.
            _ok.Enabled = _name.Text.Trim() != "" && _layer.Text.Trim() != "" && _symbol.SelectedItem != null && (!_addClass.Checked || _class.SelectedItem != null);
        }
    }
}
