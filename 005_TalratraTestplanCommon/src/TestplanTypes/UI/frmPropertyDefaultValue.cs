/*
 * A dialog for choosing a property definition and entering a default value of that definition's
 * type. Init fills the definition combo, and selecting a definition runs the change handler, which
 * resets every value editor, reloads list choices and enables only the editor for that type. OK or
 * Cancel sets DialogResult and closes. The caller then reads the result and calls Save, which
 * copies the selected definition and the one matching value into a PropertyDefaultValue.
 */
namespace Talratra.Testplan.Common.TestplanTypes.UI
{
    using DevExpress.Utils;
    using DevExpress.XtraEditors;
    using Talratra.Settings.Forms;
    using Talratra.Testplan.Common.CustomProperties;
    using Talratra.Testplan.Common.Forms.Settings;
    using Talratra.Testplan.Common.Properties;
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Linq;
    using System.Windows.Forms;

    public class frmPropertyDefaultValue : XtraFormExt
    {
        /// <summary>
        /// Holds the list choices of the selected definition, in the same order as the cmbListValue
        /// items, so Init can find a saved value by its Id.
        /// </summary>
        private List<ListValueDefinition> _listValues = new List<ListValueDefinition>();
        private System.Collections.Generic.List<Talratra.Testplan.Common.CustomProperties.PropertyDefinition> _properties;
        /// <summary>
        /// The definition currently selected in cmbDefinition, set by the change handler; null
        /// until one is selected. UpdateButtonStatus uses it to decide what to enable.
        /// </summary>
        private Talratra.Testplan.Common.CustomProperties.PropertyDefinition _property;
        private IContainer components;
        private TableLayoutPanel tlpMain;
        private LabelControl lblProperty;
        private LabelControl lblValueString;
        private LabelControl lblValueInteger;
        private LabelControl lblValueFloat;
        private LabelControl lblValueList;
        private LabelControl lblValueBool;
        private SimpleButton btnCancel;
        private SimpleButton btnOK;
        private TextEdit txtStringValue;
        private SpinEdit numFloatValue;
        private SpinEdit numIntValue;
        private ComboBoxEdit cmbDefinition;
        private ComboBoxEdit cmbListValue;
        private CheckEdit chkValue;

        public frmPropertyDefaultValue(SettingsHandler formSettings)
        {
            // The settings handler and WINDOWNAME are set before the base initialization runs.
            _formSettingsHandler = formSettings;
            WINDOWNAME = $"Testplan.Common.DefaultValue";
            base.InitializeComponent();
            InitializeComponent();
            Icon = Resources.logo;
            // Events are wired only after InitializeComponent, because the controls do not exist
            // before then.
            btnOK.Click += OK_Click;
            btnCancel.Click += Cancel_Click;
            cmbDefinition.SelectedIndexChanged += Definition_SelectedIndexChanged;
        }

        public void Init(System.Collections.Generic.List<Talratra.Testplan.Common.CustomProperties.PropertyDefinition> properties)
        {
            _properties = properties;
            cmbDefinition.Properties.Items.Clear();
            cmbDefinition.Properties.Items.AddRange(properties);
            if (properties.Any())
            {
                // Setting the index fires Definition_SelectedIndexChanged, which sets _property
                // and loads list values before UpdateButtonStatus runs.
                cmbDefinition.SelectedIndex = 0;
            }

            UpdateButtonStatus();
        }

        public void Init(PropertyDefaultValue defaultValue, List<PropertyDefinition> properties)
        {
            Init(properties);
            // The order matters here: selecting the definition first lets the change handler reset
            // the editors and reload _listValues, and only then are the stored values written into
            // the editors. All fields are copied, but only the editor for the definition's type
            // stays enabled.
            if (_properties.Contains(defaultValue.PropertyDefinition))
            {
                cmbDefinition.SelectedItem = defaultValue.PropertyDefinition;
                txtStringValue.Text = defaultValue.StringValue;
                numIntValue.Value = defaultValue.IntegerValue;
                numFloatValue.Value = (decimal)defaultValue.FloatValue;
                chkValue.Checked = defaultValue.CheckValue;
                // A stored list value is restored only if its Id is among the selected
                // definition's list choices; otherwise the handler's default selection of the
                // first choice stays.
                if (defaultValue.ListValue != null && _listValues.Any(v => v.Id == defaultValue.ListValue))
                {
                    cmbListValue.SelectedItem = _listValues.FirstOrDefault(v => v.Id == defaultValue.ListValue);
                }
            }
            else
            {
                cmbDefinition.SelectedIndex = 0;
            }

            UpdateButtonStatus();
        }

        public void Save(PropertyDefaultValue defaultValue)
        {
            // A definition must be selected, because its PropertyType is read just below.
            defaultValue.PropertyDefinition = cmbDefinition.SelectedItem as PropertyDefinition;
            // Every value is reset first, so only the field matching the type carries data. For
            // example, an Integer definition with the spinner at 42 saves IntegerValue 42, with
            // StringValue and ListValue null and FloatValue 0.
            defaultValue.CheckValue = false;
            defaultValue.FloatValue = 0;
            defaultValue.IntegerValue = 0;
            defaultValue.ListValue = null;
            defaultValue.StringValue = null;

            switch (defaultValue.PropertyDefinition.PropertyType)
            {
                case EnumPropertyType.Text:
                    {
                        defaultValue.StringValue = txtStringValue.Text;
                        break;
                    }
                case EnumPropertyType.Integer:
                    {
                        defaultValue.IntegerValue = (int)numIntValue.Value;
                        break;
                    }

                case EnumPropertyType.Float:
                    {
                        // The spinner holds a decimal, converted here to the double that
                        // FloatValue stores.
                        defaultValue.FloatValue = (double)numFloatValue.Value;
                        break;
                    }

                case EnumPropertyType.List:
                    {
                        // Saves null when no list choice is selected.
                        defaultValue.ListValue = (cmbListValue.SelectedItem as ListValueDefinition)?.Id;
                        break;
                    }

                case EnumPropertyType.Check:
                    {
                        defaultValue.CheckValue = chkValue.Checked;
                        break;
                    }
            }
        }

        private void UpdateButtonStatus()
        {
            // Everything is disabled first, then at most one value editor is enabled. OK stays
            // disabled while no definition is selected.
            btnOK.Enabled = false;
            txtStringValue.Enabled = false;
            numFloatValue.Enabled = false;
            numIntValue.Enabled = false;
            cmbListValue.Enabled = false;
            chkValue.Enabled = false;

            if (_property == null)
            {
                return;
            }

            btnOK.Enabled = true;

            switch (_property.PropertyType)
            {
                case EnumPropertyType.Text:
                    {
                        txtStringValue.Enabled = true;
                        break;
                    }

                case EnumPropertyType.Integer:
                    {
                        numIntValue.Enabled = true;
                        break;
                    }

                case EnumPropertyType.Float:
                    {
                        numFloatValue.Enabled = true;
                        break;
                    }

                case EnumPropertyType.List:
                    {
                        cmbListValue.Enabled = true;
                        break;
                    }

                case EnumPropertyType.Check:
                    {
                        chkValue.Enabled = true;
                        break;
                    }
            }
        }

        private void Definition_SelectedIndexChanged(object sender, EventArgs e)
        {
            _property = cmbDefinition.SelectedItem as PropertyDefinition;

            // Clears any value left from the previous definition, so switching types never carries
            // an old value over.
            txtStringValue.Text = "";
            numFloatValue.Value = 0;
            numIntValue.Value = 0;
            cmbListValue.SelectedIndex = -1;
            chkValue.Checked = false;

            if (_property.PropertyType == EnumPropertyType.List)
            {
                // The choices are rebuilt only for List definitions. For other types, _listValues
                // and the combo keep their previous items, but that combo stays disabled.
                _listValues.Clear();
                _listValues.AddRange(_property.ListValues);
                cmbListValue.Properties.Items.Clear();
                cmbListValue.Properties.Items.AddRange(_listValues);
                if (_listValues.Any())
                {
                    cmbListValue.SelectedIndex = 0;
                }
            }

            UpdateButtonStatus();
        }

        private void OK_Click(object sender, EventArgs e)
        {
            // The dialog only reports the result; the caller decides whether to call Save.
            DialogResult = DialogResult.OK;
            Close();
        }

        private void Cancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        #region UI

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        /// <summary>
        /// Places the labels and editors in a table layout, mostly from resources. Both combos
        /// disable text entry, so only listed items can be chosen, and the float spinner shows and
        /// edits three decimals.
        /// </summary>
        private void InitializeComponent()
	{
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Talratra.Testplan.Common.TestplanTypes.UI.frmPropertyDefaultValue));
		this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
		this.lblProperty = new DevExpress.XtraEditors.LabelControl();
		this.lblValueString = new DevExpress.XtraEditors.LabelControl();
		this.lblValueInteger = new DevExpress.XtraEditors.LabelControl();
		this.lblValueFloat = new DevExpress.XtraEditors.LabelControl();
		this.lblValueList = new DevExpress.XtraEditors.LabelControl();
		this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
		this.lblValueBool = new DevExpress.XtraEditors.LabelControl();
		this.numFloatValue = new DevExpress.XtraEditors.SpinEdit();
		this.numIntValue = new DevExpress.XtraEditors.SpinEdit();
		this.txtStringValue = new DevExpress.XtraEditors.TextEdit();
		this.cmbDefinition = new DevExpress.XtraEditors.ComboBoxEdit();
		this.cmbListValue = new DevExpress.XtraEditors.ComboBoxEdit();
		this.chkValue = new DevExpress.XtraEditors.CheckEdit();
		this.btnOK = new DevExpress.XtraEditors.SimpleButton();
		this.tlpMain.SuspendLayout();
		((System.ComponentModel.ISupportInitialize)this.numFloatValue.Properties).BeginInit();
		((System.ComponentModel.ISupportInitialize)this.numIntValue.Properties).BeginInit();
		((System.ComponentModel.ISupportInitialize)this.txtStringValue.Properties).BeginInit();
		((System.ComponentModel.ISupportInitialize)this.cmbDefinition.Properties).BeginInit();
		((System.ComponentModel.ISupportInitialize)this.cmbListValue.Properties).BeginInit();
		((System.ComponentModel.ISupportInitialize)this.chkValue.Properties).BeginInit();
		base.SuspendLayout();
		resources.ApplyResources(this.tlpMain, "tlpMain");
		this.tlpMain.Controls.Add(this.lblProperty, 1, 1);
		this.tlpMain.Controls.Add(this.lblValueString, 1, 2);
		this.tlpMain.Controls.Add(this.lblValueInteger, 1, 3);
		this.tlpMain.Controls.Add(this.lblValueFloat, 1, 4);
		this.tlpMain.Controls.Add(this.lblValueList, 1, 5);
		this.tlpMain.Controls.Add(this.btnCancel, 3, 8);
		this.tlpMain.Controls.Add(this.lblValueBool, 1, 6);
		this.tlpMain.Controls.Add(this.numFloatValue, 2, 4);
		this.tlpMain.Controls.Add(this.numIntValue, 2, 3);
		this.tlpMain.Controls.Add(this.txtStringValue, 2, 2);
		this.tlpMain.Controls.Add(this.cmbDefinition, 2, 1);
		this.tlpMain.Controls.Add(this.cmbListValue, 2, 5);
		this.tlpMain.Controls.Add(this.chkValue, 2, 6);
		this.tlpMain.Controls.Add(this.btnOK, 1, 8);
		this.tlpMain.Name = "tlpMain";
		resources.ApplyResources(this.lblProperty, "lblProperty");
		this.lblProperty.Name = "lblProperty";
		resources.ApplyResources(this.lblValueString, "lblValueString");
		this.lblValueString.Name = "lblValueString";
		resources.ApplyResources(this.lblValueInteger, "lblValueInteger");
		this.lblValueInteger.Name = "lblValueInteger";
		resources.ApplyResources(this.lblValueFloat, "lblValueFloat");
		this.lblValueFloat.Name = "lblValueFloat";
		resources.ApplyResources(this.lblValueList, "lblValueList");
		this.lblValueList.Name = "lblValueList";
		resources.ApplyResources(this.btnCancel, "btnCancel");
		this.btnCancel.Name = "btnCancel";
		resources.ApplyResources(this.lblValueBool, "lblValueBool");
		this.lblValueBool.Name = "lblValueBool";
		resources.ApplyResources(this.numFloatValue, "numFloatValue");
		this.tlpMain.SetColumnSpan(this.numFloatValue, 2);
		this.numFloatValue.Name = "numFloatValue";
		this.numFloatValue.Properties.DisplayFormat.FormatString = "n3";
		this.numFloatValue.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
		this.numFloatValue.Properties.EditFormat.FormatString = "n3";
		this.numFloatValue.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
		this.numFloatValue.Properties.MaxValue = new decimal(new int[]
		{
			100000,
			0,
			0,
			0
		});
		this.numFloatValue.Properties.MinValue = new decimal(new int[]
		{
			100000,
			0,
			0,
			-2147483648
		});
		resources.ApplyResources(this.numIntValue, "numIntValue");
		this.tlpMain.SetColumnSpan(this.numIntValue, 2);
		this.numIntValue.Name = "numIntValue";
		this.numIntValue.Properties.IsFloatValue = false;
		this.numIntValue.Properties.Mask.EditMask = resources.GetString("numIntValue.Properties.Mask.EditMask");
		this.numIntValue.Properties.MaxValue = new decimal(new int[]
		{
			100000,
			0,
			0,
			0
		});
		this.numIntValue.Properties.MinValue = new decimal(new int[]
		{
			100000,
			0,
			0,
			-2147483648
		});
		resources.ApplyResources(this.txtStringValue, "txtStringValue");
		this.tlpMain.SetColumnSpan(this.txtStringValue, 2);
		this.txtStringValue.Name = "txtStringValue";
		resources.ApplyResources(this.cmbDefinition, "cmbDefinition");
		this.tlpMain.SetColumnSpan(this.cmbDefinition, 2);
		this.cmbDefinition.Name = "cmbDefinition";
		this.cmbDefinition.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[]
		{
			new DevExpress.XtraEditors.Controls.EditorButton((DevExpress.XtraEditors.Controls.ButtonPredefines)resources.GetObject("cmbDefinition.Properties.Buttons"))
		});
		this.cmbDefinition.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
		resources.ApplyResources(this.cmbListValue, "cmbListValue");
		this.tlpMain.SetColumnSpan(this.cmbListValue, 2);
		this.cmbListValue.Name = "cmbListValue";
		this.cmbListValue.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[]
		{
			new DevExpress.XtraEditors.Controls.EditorButton((DevExpress.XtraEditors.Controls.ButtonPredefines)resources.GetObject("cmbListValue.Properties.Buttons"))
		});
		this.cmbListValue.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
		resources.ApplyResources(this.chkValue, "chkValue");
		this.tlpMain.SetColumnSpan(this.chkValue, 2);
		this.chkValue.Name = "chkValue";
		this.chkValue.Properties.Caption = resources.GetString("chkValue.Properties.Caption");
		this.chkValue.Properties.DisplayValueChecked = resources.GetString("chkValue.Properties.DisplayValueChecked");
		this.chkValue.Properties.DisplayValueGrayed = resources.GetString("chkValue.Properties.DisplayValueGrayed");
		this.chkValue.Properties.DisplayValueUnchecked = resources.GetString("chkValue.Properties.DisplayValueUnchecked");
		this.chkValue.Properties.GlyphVerticalAlignment = (DevExpress.Utils.VertAlignment)resources.GetObject("chkValue.Properties.GlyphVerticalAlignment");
		resources.ApplyResources(this.btnOK, "btnOK");
		this.tlpMain.SetColumnSpan(this.btnOK, 2);
		this.btnOK.Name = "btnOK";
		resources.ApplyResources(this, "$this");
		base.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
		base.Controls.Add(this.tlpMain);
		base.MaximizeBox = false;
		base.MinimizeBox = false;
		base.Name = "frmPropertyDefaultValue";
		this.tlpMain.ResumeLayout(false);
		this.tlpMain.PerformLayout();
		((System.ComponentModel.ISupportInitialize)this.numFloatValue.Properties).EndInit();
		((System.ComponentModel.ISupportInitialize)this.numIntValue.Properties).EndInit();
		((System.ComponentModel.ISupportInitialize)this.txtStringValue.Properties).EndInit();
		((System.ComponentModel.ISupportInitialize)this.cmbDefinition.Properties).EndInit();
		((System.ComponentModel.ISupportInitialize)this.cmbListValue.Properties).EndInit();
		((System.ComponentModel.ISupportInitialize)this.chkValue.Properties).EndInit();
		base.ResumeLayout(false);
	}
    #endregion
}
}
