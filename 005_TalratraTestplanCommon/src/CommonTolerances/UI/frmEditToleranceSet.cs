/*
 * Lets the user create or edit a tolerance set in a dialog, then exposes what was entered through
 * read-only properties once the dialog closes. The caller builds the form, calls Init() for a new
 * set or Init(SetDefinition) to load an existing one, shows it, and after OK reads SetName, Unit,
 * PrecisionRows, TableRows, PropertyFilters and the rest. Selection handlers keep dependent
 * controls in step: the dimension class chooses the unit list, the definition type chooses a table
 * or precision row editor for the row panel, and the check box gates the dimension type. For
 * built-in sets the identifying fields are locked.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Talratra.Settings.Forms;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.TestStep;
using Talratra.Units;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.CommonTolerances.UI
{
    public class frmEditToleranceSet : XtraFormExt
    {
        public frmEditToleranceSet(SettingsHandler formSettings, ISettingsHandler mainSettingsHandler)
        {
            _mainSettingsHandler = mainSettingsHandler;
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.EditToleranceSet";
            base.InitializeComponent();
            InitializeComponent();
            this.Icon = Resources.logo;

            // Handlers are attached only after InitializeComponent, because the controls do not
            // exist before it runs.
            chkDimensionTypeActive.CheckedChanged += ChkDimensionTypeActive_CheckedChanged;
            btnEditPropertyFilter.Click += BtnEditPropertyFilter_Click;
            cmbDimensionClass.SelectedIndexChanged += CmbDimensionClass_SelectedIndexChanged;
            cmbDefinitionType.SelectedIndexChanged += CmbDefinitionType_SelectedIndexChanged;
            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
        }


        /// <summary>
        /// Filled with copies in Init(SetDefinition) and replaced by the filter dialog. Its count
        /// decides the filter button text.
        /// </summary>
        public List<PropertyFilterDefinition> PropertyFilters { get; } =
            new List<PropertyFilterDefinition>();

        private ISettingsHandler _mainSettingsHandler;
        /// <summary>
        /// Set only by Init(SetDefinition). It changes how the unit list picks its selection and
        /// when the row panel is rebuilt.
        /// </summary>
        private bool _editMode;
        private bool _buildIn;
        /// <summary>
        /// Unit of the loaded set. It is kept selected when the dimension class changes and the new
        /// unit list still contains it.
        /// </summary>
        private Unit _unit;

        private List<PrecisionRowDefinition> _precisionRows;

        private List<TableRowDefinition> _tableRows;

        private IContainer components;
        internal LabelControl lblName;
        internal LabelControl lblDimensionClass;
        internal LabelControl lblDefinitionType;
        internal LabelControl lblType;
        internal TextEdit txtName;
        internal TableLayoutPanel TableLayoutPanel1;
        internal ComboBoxEdit cmbDimensionClass;
        internal ComboBoxEdit cmbDefinitionType;
        internal ComboBoxEdit cmbType;
        internal PanelControl panRows;
        internal SimpleButton btnCancel;
        internal SimpleButton btnOK;
        internal LabelControl lblUnit;
        internal ComboBoxEdit cmbUnit;
        internal LabelControl lblPropertyFilter;
        internal LabelControl lblDimensionType;
        internal ComboBoxEdit cmbDimensionType;
        internal CheckEdit chkDimensionTypeActive;
        private ButtonEdit btnEditPropertyFilter;

        /// <summary>
        /// Both row editors are created once and reused. DisplayRows re-initialises whichever one
        /// is placed in the panel.
        /// </summary>
        private uctPrecisionSet uctPrecisionSet = new uctPrecisionSet();
        private uctTableSet uctTableSet = new uctTableSet();


        /// <summary>
        /// Items are appended to the combo boxes, so this is meant to run once per form instance.
        /// Setting SelectedIndex on the dimension class and definition type fires their handlers,
        /// which fill the unit list and build the row panel from the still-empty row lists.
        /// </summary>
        public void Init()
        {
            _precisionRows = new List<PrecisionRowDefinition>();
            _tableRows = new List<TableRowDefinition>();

            cmbDimensionClass.Properties.Items.AddRange(DimensionClassInfo.GetList().ToArray());
            cmbDimensionClass.SelectedIndex = 0;
            cmbDefinitionType.Properties.Items.AddRange(SetDefinitionTypeInfo.DefinitionTypes.ToArray());
            cmbDefinitionType.SelectedIndex = 0;
            cmbDimensionType.Properties.Items.AddRange(DimensionTypeInfo.GetList().ToArray());
            cmbDimensionType.SelectedItem = DimensionTypeInfo.GetByType(EnumDimensionType.Other);
            cmbType.Properties.Items.Add(Resources.Options_Tolerances_Global);
            cmbType.Properties.Items.Add(Resources.Options_Tolerances_User);
            cmbType.SelectedIndex = 1; // new sets created by user

            _buildIn = false;
            txtName.Enabled = true;
            cmbDimensionClass.Enabled = true;
            cmbDefinitionType.Enabled = true;
            // The Global/User combo is only an indicator. Index 0 marks a built-in set, index 1 a
            // user set.
            cmbType.Enabled = false;
            UpdateFilterTextBox();
        }

        public void Init(SetDefinition SetInfo)
        {
            // Runs the base setup first, so the row lists exist and the combos are filled before
            // the set's values are selected. _editMode is set before any selection so the handlers
            // act in edit mode.
            Init();
            _editMode = true;

            foreach (var tr in SetInfo.PrecisionRows)
            {
                // The dialog works on Clone() results, so the row objects held by SetInfo are not
                // the ones handed to the row editors.
                _precisionRows.Add(tr.Clone());
            }

            foreach (var tr in SetInfo.TableRows)
            {
                _tableRows.Add(tr.Clone());
            }


            txtName.Text = SetInfo.Name;

            // Not visible yet, so this selection does not rebuild the rows. DisplayRows at the end
            // does it once.
            cmbDefinitionType.SelectedItem = SetInfo.DefinitionType;
            cmbDimensionClass.SelectedItem = SetInfo.DimensionClass;
            // Must come after the dimension class selection, because that handler clears and
            // refills the unit list and selects its first entry.
            cmbUnit.SelectedItem = SetInfo.Unit;
            if (SetInfo.DimensionTypeActive)
            {
                chkDimensionTypeActive.Checked = true;
                cmbDimensionType.SelectedItem = DimensionTypeInfo.GetByType(SetInfo.DimensionType);
            }

            _unit = SetInfo.Unit;

            if (SetInfo.BuildIn)
            {
                cmbType.SelectedIndex = 0;
                _buildIn = true;
            }
            txtName.Enabled = !SetInfo.BuildIn;
            cmbDimensionClass.Enabled = !SetInfo.BuildIn;
            cmbDefinitionType.Enabled = !SetInfo.BuildIn;
            cmbUnit.Enabled = !SetInfo.BuildIn;
            SetInfo.FilterDefinitions.ForEach(f => PropertyFilters.Add(f.Clone()));

            UpdateFilterTextBox();
            DisplayRows();
        }


        public string SetName => txtName.Text;

        public bool BuildIn => _buildIn;

        public SetDefinitionTypeInfo DefinitionType => 
            (SetDefinitionTypeInfo)cmbDefinitionType.SelectedItem;

        public bool DimensionTypeActive => chkDimensionTypeActive.Checked;

        public DimensionTypeInfo DimensionType => (DimensionTypeInfo)cmbDimensionType.SelectedItem;

        public DimensionClassInfo DimensionClass => (DimensionClassInfo)cmbDimensionClass.SelectedItem;

        public List<TableRowDefinition> TableRows => _tableRows;

        public Unit Unit => (Unit)cmbUnit.SelectedItem;
        public List<PrecisionRowDefinition> PrecisionRows => _precisionRows;

        /// <summary>
        /// Shows whether any property filter is set, judged only by whether the list is empty.
        /// </summary>
        private void UpdateFilterTextBox()
        {
            if (PropertyFilters.Count == 0)
            {
                btnEditPropertyFilter.Text = Resources.PropertyFilter_NoFilter;
            }
            else
            {
                btnEditPropertyFilter.Text = Resources.PropertyFilter_FilterActive;
            }
        }

        private void CmbDefinitionType_SelectedIndexChanged(object sender, EventArgs e)
        {
            // In edit mode the row panel is built at the end of Init(SetDefinition), and is
            // rebuilt here only when the type changes while the dialog is shown.
            if (!_editMode || Visible)
            {
                DisplayRows();
            }
        }

        /// <summary>
        /// When the class changes, the unit list is replaced. A new set always gets the first unit.
        /// In edit mode the set's own unit stays selected if the new list contains it, otherwise
        /// the first unit is selected.
        /// </summary>
        private void CmbDimensionClass_SelectedIndexChanged(object sender, EventArgs e)
        {
            var cl = cmbDimensionClass.SelectedItem as DimensionClassInfo;
            List<Unit> units;

            // for angle dimension class we have dedicated angle units,
            // for length dimension class we have universal units
            if (cl.Type == EnumDimensionClass.Angle)
            {
                units = UnitHandler.Instance.GetUnitsByClass(EnumUnitClass.Degree);
            }
            else
            {
                units = UnitHandler.Instance.GetUnitsByClass(EnumUnitClass.Length);
            }

            cmbUnit.Properties.Items.Clear();
            cmbUnit.Properties.Items.AddRange(units.ToArray());
            if (_editMode)
            {
                if (units.Contains(_unit))
                {
                    cmbUnit.SelectedItem = _unit;
                }
                else
                {
                    cmbUnit.SelectedIndex = 0;
                }
            }
            else
            {
                cmbUnit.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Clears the panel and adds the editor matching the definition type. It passes the form's
        /// own row lists, the same ones the PrecisionRows and TableRows properties return, together
        /// with the built-in flag.
        /// </summary>
        private void DisplayRows()
        {
            var setType = cmbDefinitionType.SelectedItem as SetDefinitionTypeInfo;

            panRows.Controls.Clear();
            switch (setType.Type)
            {
                case EnumSetDefinitionType.TableBased:
                    uctTableSet.Init(_tableRows, _buildIn, (SettingsHandler) _formSettingsHandler);
                    panRows.Controls.Add(uctTableSet);
                    uctTableSet.Dock = DockStyle.Fill;
                    break;

                case EnumSetDefinitionType.PrecisionBased:
                    uctPrecisionSet.Init(_precisionRows, _buildIn, (SettingsHandler) _formSettingsHandler);
                    panRows.Controls.Add(uctPrecisionSet);
                    uctPrecisionSet.Dock = DockStyle.Fill;
                    break;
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

        /// <summary>
        /// The filter dialog starts from the current filters. They are replaced only if it closes
        /// with OK, so Cancel leaves them unchanged.
        /// </summary>
        private void BtnEditPropertyFilter_Click(object sender, EventArgs e)
        {
            var f = new frmPropertyFilters(_mainSettingsHandler);
            f.Init(PropertyFilters);
            if (f.ShowDialog() == DialogResult.OK)
            {
                PropertyFilters.Clear();
                PropertyFilters.AddRange(f.Filters);
                UpdateFilterTextBox();
            }
        }

        /// <summary>
        /// Unchecking disables the dimension type combo and resets it to Other, so DimensionType
        /// reads Other whenever the check box is off.
        /// </summary>
        private void ChkDimensionTypeActive_CheckedChanged(object sender, EventArgs e)
        {
            if (chkDimensionTypeActive.Checked)
            {
                cmbDimensionType.Enabled = true;
            }
            else
            {
                cmbDimensionType.Enabled = false;
                cmbDimensionType.SelectedItem = DimensionTypeInfo.GetByType(EnumDimensionType.Other);
            }
        }

        /// <summary>
        /// Releases designer components first, then lets the base form dispose itself and its
        /// controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// BeginInit and SuspendLayout batch all property and layout changes until the matching
        /// EndInit and ResumeLayout calls at the end. Controls are placed by column and row in
        /// TableLayoutPanel1, and their text and sizes come from the form's resources.
        /// </summary>
        private void InitializeComponent()
        {
            var resources = new ComponentResourceManager(typeof(frmEditToleranceSet));
            this.lblName = new LabelControl();
            this.lblDimensionClass = new LabelControl();
            this.lblDefinitionType = new LabelControl();
            this.lblType = new LabelControl();
            this.txtName = new TextEdit();
            this.cmbDimensionClass = new ComboBoxEdit();
            this.cmbDefinitionType = new ComboBoxEdit();
            this.cmbType = new ComboBoxEdit();
            this.panRows = new PanelControl();
            this.btnCancel = new SimpleButton();
            this.btnOK = new SimpleButton();
            this.lblUnit = new LabelControl();
            this.cmbUnit = new ComboBoxEdit();
            this.lblPropertyFilter = new LabelControl();
            this.lblDimensionType = new LabelControl();
            this.cmbDimensionType = new ComboBoxEdit();
            this.chkDimensionTypeActive = new CheckEdit();
            this.TableLayoutPanel1 = new TableLayoutPanel();
            this.btnEditPropertyFilter = new ButtonEdit();
            ((ISupportInitialize)this.txtName.Properties).BeginInit();
            ((ISupportInitialize)this.cmbDimensionClass.Properties).BeginInit();
            ((ISupportInitialize)this.cmbDefinitionType.Properties).BeginInit();
            ((ISupportInitialize)this.cmbType.Properties).BeginInit();
            ((ISupportInitialize)this.panRows).BeginInit();
            ((ISupportInitialize)this.cmbUnit.Properties).BeginInit();
            ((ISupportInitialize)this.cmbDimensionType.Properties).BeginInit();
            ((ISupportInitialize)this.chkDimensionTypeActive.Properties).BeginInit();
            this.TableLayoutPanel1.SuspendLayout();
            ((ISupportInitialize)this.btnEditPropertyFilter.Properties).BeginInit();
            this.SuspendLayout();
            //
            // lblName
            //
            resources.ApplyResources(this.lblName, "lblName");
            this.lblName.Name = "lblName";
            //
            // lblDimensionClass
            //
            resources.ApplyResources(this.lblDimensionClass, "lblDimensionClass");
            this.lblDimensionClass.Name = "lblDimensionClass";
            //
            // lblDefinitionType
            //
            resources.ApplyResources(this.lblDefinitionType, "lblDefinitionType");
            this.lblDefinitionType.Name = "lblDefinitionType";
            //
            // lblType
            //
            resources.ApplyResources(this.lblType, "lblType");
            this.lblType.Name = "lblType";
            //
            // txtName
            //
            this.TableLayoutPanel1.SetColumnSpan(this.txtName, 3);
            resources.ApplyResources(this.txtName, "txtName");
            this.txtName.Name = "txtName";
            //
            // cmbDimensionClass
            //
            this.TableLayoutPanel1.SetColumnSpan(this.cmbDimensionClass, 3);
            resources.ApplyResources(this.cmbDimensionClass, "cmbDimensionClass");
            this.cmbDimensionClass.Name = "cmbDimensionClass";
            this.cmbDimensionClass.Properties.Buttons.AddRange(new EditorButton[] {
                new EditorButton((ButtonPredefines)resources.GetObject("cmbDimensionClass.Properties.Buttons"))});
            this.cmbDimensionClass.Properties.TextEditStyle = TextEditStyles.DisableTextEditor;
            //
            // cmbDefinitionType
            //
            this.TableLayoutPanel1.SetColumnSpan(this.cmbDefinitionType, 3);
            resources.ApplyResources(this.cmbDefinitionType, "cmbDefinitionType");
            this.cmbDefinitionType.Name = "cmbDefinitionType";
            this.cmbDefinitionType.Properties.Buttons.AddRange(new EditorButton[] {
                new EditorButton((ButtonPredefines)resources.GetObject("cmbDefinitionType.Properties.Buttons"))});
            this.cmbDefinitionType.Properties.TextEditStyle = TextEditStyles.DisableTextEditor;
            //
            // cmbType
            //
            this.TableLayoutPanel1.SetColumnSpan(this.cmbType, 3);
            resources.ApplyResources(this.cmbType, "cmbType");
            this.cmbType.Name = "cmbType";
            this.cmbType.Properties.Buttons.AddRange(new EditorButton[] {
                new EditorButton((ButtonPredefines)resources.GetObject("cmbType.Properties.Buttons"))});
            this.cmbType.Properties.TextEditStyle = TextEditStyles.DisableTextEditor;
            //
            // panRows
            //
            this.TableLayoutPanel1.SetColumnSpan(this.panRows, 4);
            resources.ApplyResources(this.panRows, "panRows");
            this.panRows.Name = "panRows";
            //
            // btnCancel
            //
            this.btnCancel.DialogResult = DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            //
            // btnOK
            //
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            //
            // lblUnit
            //
            resources.ApplyResources(this.lblUnit, "lblUnit");
            this.lblUnit.Name = "lblUnit";
            //
            // cmbUnit
            //
            this.TableLayoutPanel1.SetColumnSpan(this.cmbUnit, 3);
            resources.ApplyResources(this.cmbUnit, "cmbUnit");
            this.cmbUnit.Name = "cmbUnit";
            this.cmbUnit.Properties.Buttons.AddRange(new EditorButton[] {
                new EditorButton((ButtonPredefines)resources.GetObject("cmbUnit.Properties.Buttons"))});
            this.cmbUnit.Properties.TextEditStyle = TextEditStyles.DisableTextEditor;
            //
            // lblPropertyFilter
            //
            resources.ApplyResources(this.lblPropertyFilter, "lblPropertyFilter");
            this.lblPropertyFilter.Name = "lblPropertyFilter";
            //
            // lblDimensionType
            //
            resources.ApplyResources(this.lblDimensionType, "lblDimensionType");
            this.lblDimensionType.Name = "lblDimensionType";
            //
            // cmbDimensionType
            //
            this.TableLayoutPanel1.SetColumnSpan(this.cmbDimensionType, 2);
            resources.ApplyResources(this.cmbDimensionType, "cmbDimensionType");
            this.cmbDimensionType.Name = "cmbDimensionType";
            this.cmbDimensionType.Properties.Buttons.AddRange(new EditorButton[] {
                new EditorButton((ButtonPredefines)resources.GetObject("cmbDimensionType.Properties.Buttons"))});
            this.cmbDimensionType.Properties.TextEditStyle = TextEditStyles.DisableTextEditor;
            //
            // chkDimensionTypeActive
            //
            resources.ApplyResources(this.chkDimensionTypeActive, "chkDimensionTypeActive");
            this.chkDimensionTypeActive.Name = "chkDimensionTypeActive";
            this.chkDimensionTypeActive.Properties.Caption = resources.GetString("chkDimensionTypeActive.Properties.Caption");
            //
            // TableLayoutPanel1
            //
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.lblName, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.lblDimensionClass, 1, 2);
            this.TableLayoutPanel1.Controls.Add(this.lblDefinitionType, 1, 6);
            this.TableLayoutPanel1.Controls.Add(this.lblType, 1, 7);
            this.TableLayoutPanel1.Controls.Add(this.txtName, 2, 1);
            this.TableLayoutPanel1.Controls.Add(this.cmbDimensionClass, 2, 2);
            this.TableLayoutPanel1.Controls.Add(this.cmbDefinitionType, 2, 6);
            this.TableLayoutPanel1.Controls.Add(this.cmbType, 2, 7);
            this.TableLayoutPanel1.Controls.Add(this.panRows, 1, 9);
            this.TableLayoutPanel1.Controls.Add(this.lblUnit, 1, 5);
            this.TableLayoutPanel1.Controls.Add(this.cmbUnit, 2, 5);
            this.TableLayoutPanel1.Controls.Add(this.lblPropertyFilter, 1, 4);
            this.TableLayoutPanel1.Controls.Add(this.lblDimensionType, 1, 3);
            this.TableLayoutPanel1.Controls.Add(this.cmbDimensionType, 3, 3);
            this.TableLayoutPanel1.Controls.Add(this.chkDimensionTypeActive, 2, 3);
            this.TableLayoutPanel1.Controls.Add(this.btnEditPropertyFilter, 2, 4);
            this.TableLayoutPanel1.Controls.Add(this.btnCancel, 4, 11);
            this.TableLayoutPanel1.Controls.Add(this.btnOK, 3, 11);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            //
            // btnEditPropertyFilter
            //
            this.TableLayoutPanel1.SetColumnSpan(this.btnEditPropertyFilter, 3);
            resources.ApplyResources(this.btnEditPropertyFilter, "btnEditPropertyFilter");
            this.btnEditPropertyFilter.Name = "btnEditPropertyFilter";
            this.btnEditPropertyFilter.Properties.Buttons.AddRange(new EditorButton[] {
                new EditorButton()});
            //
            // frmEditToleranceSet
            //
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.TableLayoutPanel1);
            this.Name = "frmEditToleranceSet";
            ((ISupportInitialize)this.txtName.Properties).EndInit();
            ((ISupportInitialize)this.cmbDimensionClass.Properties).EndInit();
            ((ISupportInitialize)this.cmbDefinitionType.Properties).EndInit();
            ((ISupportInitialize)this.cmbType.Properties).EndInit();
            ((ISupportInitialize)this.panRows).EndInit();
            ((ISupportInitialize)this.cmbUnit.Properties).EndInit();
            ((ISupportInitialize)this.cmbDimensionType.Properties).EndInit();
            ((ISupportInitialize)this.chkDimensionTypeActive.Properties).EndInit();
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((ISupportInitialize)this.btnEditPropertyFilter.Properties).EndInit();
            this.ResumeLayout(false);
        }
    }
}
