/*
 * Provides a user control for entering a custom tolerance as a plus value, a minus value and a
 * unit. Init only stores the default values and the unit list, and the EnabledChanged handler
 * applies them. Enabling the control loads these defaults into the editors, and disabling it
 * resets the editors to zero with no unit. CustomTolerance reads the editors back, or gives null
 * while the control is disabled, so being enabled is what marks a custom tolerance as in use.
 */
using Talratra.Units;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Export.UI
{
    public class uctCustomTolerance : UserControl
    {

        public uctCustomTolerance()
        {
            InitializeComponent();
            this.EnabledChanged += Control_EnabledChanged;
        }

        private double _defaultMinValue;
        private double _defaultMaxValue;
        private Unit _defaultUnit;
        private List<Unit> _units;
        /// <summary>
        /// Nothing is shown here, because the stored values reach the editors only on the next
        /// change of Enabled to true. Init must therefore run before that change, or _units is
        /// still unset when the handler reads it.
        /// </summary>
        public void Init(double minValue, double maxValue, Unit unit, List<Unit> units)
        {
            _defaultMinValue = minValue;
            _defaultMaxValue = maxValue;
            _defaultUnit = unit;
            _units = units;
        }

        public CustomToleranceInfo CustomTolerance
        {
            get
            {
                // A disabled control means no custom tolerance, so callers get null instead of the
                // zeroed editor values.
                if (!this.Enabled)
                {
                    return null;
                }           

                return new CustomToleranceInfo
                {
                    MinValue = (double)numMinValue.Value,
                    MaxValue = (double)numMaxValue.Value,
                    Unit = cmbUnit.SelectedItem as Unit
                };
            }
        }

        /// <summary>
        /// This runs only when Enabled actually changes, so setting it to its current value changes
        /// nothing in the editors.
        /// </summary>
        private void Control_EnabledChanged(object sender, EventArgs e)
        {
            if (this.Enabled)
            {
                numMinValue.Value = (decimal)_defaultMinValue;
                numMaxValue.Value = (decimal)_defaultMaxValue;

                cmbUnit.Properties.Items.Clear();
                cmbUnit.Properties.Items.AddRange(_units);
                // Unit choice example: with units [A, B] and a default of C, C is not in the list,
                // so index 0 (A) is selected. With an empty list, no unit is selected.
                if (_units.Contains(_defaultUnit))
                {
                    cmbUnit.SelectedItem = _defaultUnit;
                }
                else if (cmbUnit.Properties.Items.Count > 0)
                {
                    cmbUnit.SelectedIndex = 0;
                }
            }
            else
            {
                // Clearing the values here means the next enable starts again from the Init
                // defaults, not from earlier edits.
                numMinValue.Value = 0;
                numMaxValue.Value = 0;
                cmbUnit.SelectedIndex = -1;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        internal DevExpress.XtraEditors.ComboBoxEdit cmbUnit;
        internal DevExpress.XtraEditors.LabelControl Label3;
        internal DevExpress.XtraEditors.SpinEdit numMinValue;
        internal DevExpress.XtraEditors.LabelControl Label2;
        internal DevExpress.XtraEditors.SpinEdit numMaxValue;
        internal DevExpress.XtraEditors.LabelControl Label1;

        //Erforderlich für den Windows Form-Designer
        private System.ComponentModel.IContainer components;

        //HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
        //Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        //Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            cmbUnit = new DevExpress.XtraEditors.ComboBoxEdit();
            Label3 = new DevExpress.XtraEditors.LabelControl();
            numMinValue = new DevExpress.XtraEditors.SpinEdit();
            Label2 = new DevExpress.XtraEditors.LabelControl();
            numMaxValue = new DevExpress.XtraEditors.SpinEdit();
            Label1 = new DevExpress.XtraEditors.LabelControl();
            ((System.ComponentModel.ISupportInitialize)cmbUnit.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)numMinValue.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)numMaxValue.Properties).BeginInit();
            SuspendLayout();
            // 
            // cmbUnit
            // 
            cmbUnit.Dock = DockStyle.Fill;
            cmbUnit.Location = new System.Drawing.Point(179, 0);
            cmbUnit.Name = "cmbUnit";
            cmbUnit.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo) });
            cmbUnit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            cmbUnit.Size = new System.Drawing.Size(136, 20);
            cmbUnit.TabIndex = 10;
            // 
            // Label3
            // 
            Label3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical;
            Label3.Dock = DockStyle.Left;
            Label3.Location = new System.Drawing.Point(166, 0);
            Label3.Name = "Label3";
            Label3.Padding = new Padding(0, 0, 0, 4);
            Label3.Size = new System.Drawing.Size(13, 20);
            Label3.TabIndex = 11;
            // 
            // numMinValue
            // 
            numMinValue.Dock = DockStyle.Left;
            numMinValue.EditValue = new decimal(new int[] { 0, 0, 0, 0 });
            numMinValue.Location = new System.Drawing.Point(96, 0);
            numMinValue.Name = "numMinValue";
            numMinValue.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            numMinValue.Properties.DisplayFormat.FormatString = "n3";
            numMinValue.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            numMinValue.Properties.EditFormat.FormatString = "n3";
            numMinValue.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            numMinValue.Properties.Increment = new decimal(new int[] { 1, 0, 0, 65536 });
            numMinValue.Properties.MaxValue = new decimal(new int[] { 10000, 0, 0, 0 });
            numMinValue.Size = new System.Drawing.Size(70, 20);
            numMinValue.TabIndex = 9;
            // 
            // Label2
            // 
            Label2.Appearance.Options.UseTextOptions = true;
            Label2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            Label2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            Label2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical;
            Label2.Dock = DockStyle.Left;
            Label2.Location = new System.Drawing.Point(83, 0);
            Label2.Name = "Label2";
            Label2.Padding = new Padding(0, 0, 4, 4);
            Label2.Size = new System.Drawing.Size(13, 20);
            Label2.TabIndex = 8;
            Label2.Text = "-";
            // 
            // numMaxValue
            // 
            numMaxValue.Dock = DockStyle.Left;
            numMaxValue.EditValue = new decimal(new int[] { 0, 0, 0, 0 });
            numMaxValue.Location = new System.Drawing.Point(13, 0);
            numMaxValue.Name = "numMaxValue";
            numMaxValue.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            numMaxValue.Properties.DisplayFormat.FormatString = "n3";
            numMaxValue.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            numMaxValue.Properties.EditFormat.FormatString = "n3";
            numMaxValue.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            numMaxValue.Properties.Increment = new decimal(new int[] { 1, 0, 0, 65536 });
            numMaxValue.Properties.MaxValue = new decimal(new int[] { 10000, 0, 0, 0 });
            numMaxValue.Size = new System.Drawing.Size(70, 20);
            numMaxValue.TabIndex = 7;
            // 
            // Label1
            // 
            Label1.Appearance.Options.UseTextOptions = true;
            Label1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            Label1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            Label1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical;
            Label1.Dock = DockStyle.Left;
            Label1.Location = new System.Drawing.Point(0, 0);
            Label1.Name = "Label1";
            Label1.Padding = new Padding(0, 0, 4, 4);
            Label1.Size = new System.Drawing.Size(13, 20);
            Label1.TabIndex = 6;
            Label1.Text = "+";
            // 
            // uctCustomTolerance
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 13.0f);
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(cmbUnit);
            Controls.Add(Label3);
            Controls.Add(numMinValue);
            Controls.Add(Label2);
            Controls.Add(numMaxValue);
            Controls.Add(Label1);
            Name = "uctCustomTolerance";
            Size = new System.Drawing.Size(315, 20);
            ((System.ComponentModel.ISupportInitialize)cmbUnit.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)numMinValue.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)numMaxValue.Properties).EndInit();
            ResumeLayout(false);

        }
    }
}
