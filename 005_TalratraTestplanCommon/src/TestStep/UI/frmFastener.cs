/*
 * Lets the user pick a fastener through cascading combo boxes (standard, then type, then size),
 * plus a fit type. The constructor loads every fastener from Calculator.GetFasteners and fills the
 * standard list with one entry per distinct ClassId. Choosing a standard rebuilds the type list,
 * and choosing a type rebuilds the size list; each handler selects the first entry, so one change
 * flows down the chain. Init preselects an existing FastenerData by walking the same chain, and
 * the result is read through SelectedFastener and SelectedFitType.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using Talratra.Testplan.Common.Properties;
using Talratra.Standards;
using Talratra.Settings.Forms;
using System.Globalization;
using Talratra.Testplan.Common.Forms.Settings;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;
namespace Talratra.Testplan.Common.TestStep.UI
{
    public class frmFastener : XtraFormExt
    {
        /// <summary>
        /// Full fastener list that every level of the cascade filters.
        /// </summary>
        private List<Fastener> _fasteners;
        /// <summary>
        /// At the standard and type levels, each item's Data is the first fastener seen for that
        /// Id, and only its ClassId or TypeId is used later.
        /// </summary>
        private List<ComboItem<Fastener>> _standards;
        /// <summary>
        /// Rebuilt by Standard_Changed and null until that handler first runs.
        /// </summary>
        private List<ComboItem<Fastener>> _types;
        /// <summary>
        /// Rebuilt by Type_Changed and null until that handler first runs.
        /// </summary>
        private List<ComboItem<Fastener>> _sizes;

        /// <summary>
        /// Language code passed to ClassName and TypeName so the combo labels follow the UI
        /// culture.
        /// </summary>
        private string _languageId = CultureInfo.CurrentUICulture.TwoLetterISOLanguageName;


        public frmFastener(SettingsHandler formSettings) : base()
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.Fastener";
            base.InitializeComponent();

            InitializeComponent();
            Icon = Resources.logo;
            // The handlers are wired before the items are filled, so setting SelectedIndex below
            // fires Standard_Changed, which fills the types and then the sizes; reversing this
            // order would leave the lower combos empty.
            cmbStandard.SelectedIndexChanged += Standard_Changed;
            cmbType.SelectedIndexChanged += Type_Changed;
            cmbSize.SelectedIndexChanged += Size_Changed;
            cmbFitType.SelectedIndexChanged += FitType_Changed;


            _fasteners = Calculator.GetFasteners();
            _standards = new List<ComboItem<Fastener>>();
            foreach (Fastener fastener in _fasteners)
            {
                // The comparison ignores case, so ClassIds "A1" and "a1" give one entry, labelled
                // from the first fastener met.
                if (!_standards.Any(s => string.Equals(s.Id, fastener.ClassId, StringComparison.OrdinalIgnoreCase)))
                {
                    _standards.Add(new ComboItem<Fastener>(fastener.ClassId, fastener.ClassName.ToString(_languageId), fastener));
                }
            }
            cmbStandard.Properties.Items.AddRange(_standards);
            cmbStandard.SelectedIndex = 0;
            cmbFitType.Properties.Items.AddRange(FitTypeInfo.List);
            // Preselects the second entry of FitTypeInfo.List.
            cmbFitType.SelectedIndex = 1;
            UpdateButtonStatus();
        }

        public void Init(FastenerData fastener)
        {
            if (fastener == null) return;
            // Each lookup depends on the previous SelectedItem assignment firing its change
            // handler, which rebuilds _types or _sizes before they are searched. On an early
            // return, the levels already set stay changed and the fit type is left as it was.
            ComboItem<Fastener> stand = _standards.FirstOrDefault(s => string.Equals(s.Id, fastener.Fastener.ClassId, StringComparison.OrdinalIgnoreCase));
            if (stand == null) return;
            cmbStandard.SelectedItem = stand;
            ComboItem<Fastener> type = _types.FirstOrDefault(t => string.Equals(t.Id, fastener.Fastener.TypeId, StringComparison.OrdinalIgnoreCase));
            if (type == null) return;
            cmbType.SelectedItem = type;
            ComboItem<Fastener> size = _sizes.FirstOrDefault(s => string.Equals(s.Id, fastener.Fastener.Size, StringComparison.OrdinalIgnoreCase));
            if (size == null) return;
            cmbSize.SelectedItem = size;
            cmbFitType.SelectedItem = FitTypeInfo.GetByType(fastener.FitType);
            UpdateButtonStatus();
        }

        public Fastener SelectedFastener
        {
            get
            {
                // Null when no size is selected.
                return (cmbSize.SelectedItem as ComboItem<Fastener>)?.Data;
            }
        }
        public EnumFitType SelectedFitType
        {
            get
            {
                // Assumes a fit type is selected, which the OK button's enabled state requires.
                return (cmbFitType.SelectedItem as FitTypeInfo).FitType;
            }
        }
        private void Standard_Changed(object sender, EventArgs e)
        {
            var standardItem = (cmbStandard.SelectedItem as ComboItem<Fastener>);
            _types = new List<ComboItem<Fastener>>();
            // Matches on the ClassId of the standard item's representative fastener.
            foreach (Fastener fastener in _fasteners.Where(f => string.Equals(f.ClassId, standardItem.Data.ClassId, StringComparison.OrdinalIgnoreCase)))
            {
                if (!_types.Any(t => string.Equals(t.Id, fastener.TypeId, StringComparison.OrdinalIgnoreCase)))
                {
                    _types.Add(new ComboItem<Fastener>(fastener.TypeId, fastener.TypeName.ToString(_languageId), fastener));
                }
            }
            cmbType.Properties.Items.Clear();
            cmbType.Properties.Items.AddRange(_types);
            // SelectedIndex is only set when there is an entry, since a standard may have no
            // types.
            if (_types.Any())
            {
                cmbType.SelectedIndex = 0;
            }
            UpdateButtonStatus();
        }

        private void Type_Changed(object sender, EventArgs e)
        {
            var standardItem = (cmbStandard.SelectedItem as ComboItem<Fastener>);
            var typeItem = (cmbType.SelectedItem as ComboItem<Fastener>);
            _sizes = new List<ComboItem<Fastener>>();

            // Sizes are not deduplicated: each matching fastener gets its own item, so the
            // selected size's Data is the exact fastener returned by SelectedFastener.
            foreach (Fastener fastener in _fasteners.Where(f => string.Equals(f.ClassId, standardItem.Data.ClassId, StringComparison.OrdinalIgnoreCase) &&
                                                                string.Equals(f.TypeId, typeItem.Id, StringComparison.OrdinalIgnoreCase)))
            {
                _sizes.Add(new ComboItem<Fastener>(fastener.Size, fastener.Size, fastener));
            }

            cmbSize.Properties.Items.Clear();
            cmbSize.Properties.Items.AddRange(_sizes);

            if (_sizes.Any())
            {
                cmbSize.SelectedIndex = 0;
            }

            UpdateButtonStatus();
        }

        private void Size_Changed(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void FitType_Changed(object sender, EventArgs e)
        {
            UpdateButtonStatus();
        }

        private void UpdateButtonStatus()
        {
            // All four levels must have a selection before the choice can be confirmed.
            btnOK.Enabled = cmbStandard.SelectedItem != null && cmbType.SelectedItem != null && cmbFitType.SelectedItem != null && cmbSize.SelectedItem != null;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            // DialogResult is set before Close, so the caller of ShowDialog sees OK.
            DialogResult = System.Windows.Forms.DialogResult.OK;
            Close();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = System.Windows.Forms.DialogResult.Cancel;
            Close();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmFastener));
            TableLayoutPanel1 = new TableLayoutPanel();
            btnCancel = new SimpleButton();
            btnOK = new SimpleButton();
            lblStandard = new LabelControl();
            lblType = new LabelControl();
            lblSize = new LabelControl();
            lblFit = new LabelControl();
            cmbStandard = new ComboBoxEdit();
            cmbType = new ComboBoxEdit();
            cmbSize = new ComboBoxEdit();
            cmbFitType = new ComboBoxEdit();
            TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)cmbStandard.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cmbType.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cmbSize.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cmbFitType.Properties).BeginInit();
            SuspendLayout();
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1");
            TableLayoutPanel1.Controls.Add(btnCancel, 2, 10);
            TableLayoutPanel1.Controls.Add(btnOK, 1, 10);
            TableLayoutPanel1.Controls.Add(lblStandard, 1, 1);
            TableLayoutPanel1.Controls.Add(lblType, 1, 3);
            TableLayoutPanel1.Controls.Add(lblSize, 1, 5);
            TableLayoutPanel1.Controls.Add(lblFit, 1, 7);
            TableLayoutPanel1.Controls.Add(cmbStandard, 1, 2);
            TableLayoutPanel1.Controls.Add(cmbType, 1, 4);
            TableLayoutPanel1.Controls.Add(cmbSize, 1, 6);
            TableLayoutPanel1.Controls.Add(cmbFitType, 1, 8);
            TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // btnCancel
            // 
            resources.ApplyResources(btnCancel, "btnCancel");
            btnCancel.Name = "btnCancel";
            btnCancel.Click += btnCancel_Click;
            // 
            // btnOK
            // 
            resources.ApplyResources(btnOK, "btnOK");
            btnOK.Name = "btnOK";
            btnOK.Click += btnOK_Click;
            // 
            // lblStandard
            // 
            TableLayoutPanel1.SetColumnSpan(lblStandard, 2);
            resources.ApplyResources(lblStandard, "lblStandard");
            lblStandard.Name = "lblStandard";
            // 
            // lblType
            // 
            TableLayoutPanel1.SetColumnSpan(lblType, 2);
            resources.ApplyResources(lblType, "lblType");
            lblType.Name = "lblType";
            // 
            // lblSize
            // 
            TableLayoutPanel1.SetColumnSpan(lblSize, 2);
            resources.ApplyResources(lblSize, "lblSize");
            lblSize.Name = "lblSize";
            // 
            // lblFit
            // 
            TableLayoutPanel1.SetColumnSpan(lblFit, 2);
            resources.ApplyResources(lblFit, "lblFit");
            lblFit.Name = "lblFit";
            // 
            // cmbStandard
            // 
            TableLayoutPanel1.SetColumnSpan(cmbStandard, 2);
            resources.ApplyResources(cmbStandard, "cmbStandard");
            cmbStandard.Name = "cmbStandard";
            cmbStandard.Properties.Buttons.AddRange(new EditorButton[] { new EditorButton((ButtonPredefines)resources.GetObject("cmbStandard.Properties.Buttons")) });
            cmbStandard.Properties.TextEditStyle = TextEditStyles.DisableTextEditor;
            // 
            // cmbType
            // 
            TableLayoutPanel1.SetColumnSpan(cmbType, 2);
            resources.ApplyResources(cmbType, "cmbType");
            cmbType.Name = "cmbType";
            cmbType.Properties.Buttons.AddRange(new EditorButton[] { new EditorButton((ButtonPredefines)resources.GetObject("cmbType.Properties.Buttons")) });
            cmbType.Properties.TextEditStyle = TextEditStyles.DisableTextEditor;
            // 
            // cmbSize
            // 
            TableLayoutPanel1.SetColumnSpan(cmbSize, 2);
            resources.ApplyResources(cmbSize, "cmbSize");
            cmbSize.Name = "cmbSize";
            cmbSize.Properties.Buttons.AddRange(new EditorButton[] { new EditorButton((ButtonPredefines)resources.GetObject("cmbSize.Properties.Buttons")) });
            cmbSize.Properties.TextEditStyle = TextEditStyles.DisableTextEditor;
            // 
            // cmbFitType
            // 
            TableLayoutPanel1.SetColumnSpan(cmbFitType, 2);
            resources.ApplyResources(cmbFitType, "cmbFitType");
            cmbFitType.Name = "cmbFitType";
            cmbFitType.Properties.Buttons.AddRange(new EditorButton[] { new EditorButton((ButtonPredefines)resources.GetObject("cmbFitType.Properties.Buttons")) });
            cmbFitType.Properties.TextEditStyle = TextEditStyles.DisableTextEditor;
            // 
            // frmFastener
            // 
            resources.ApplyResources(this, "$this");
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(TableLayoutPanel1);
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "frmFastener";
            TableLayoutPanel1.ResumeLayout(false);
            TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)cmbStandard.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)cmbType.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)cmbSize.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)cmbFitType.Properties).EndInit();
            ResumeLayout(false);
        }

        private System.ComponentModel.IContainer components;
        internal TableLayoutPanel TableLayoutPanel1;
        internal SimpleButton btnCancel;
        internal SimpleButton btnOK;
        internal LabelControl lblStandard;
        internal LabelControl lblType;
        internal LabelControl lblSize;
        internal LabelControl lblFit;
        internal ComboBoxEdit cmbStandard;
        internal ComboBoxEdit cmbType;
        internal ComboBoxEdit cmbSize;
        internal ComboBoxEdit cmbFitType;
    }
}
