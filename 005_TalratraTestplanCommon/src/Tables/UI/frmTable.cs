/*
 * Shows a modal dialog for editing a table definition's display name, title and a
 * switch-columns-rows option with first and other column widths and alignments. The constructor
 * builds the controls and wires the handlers, Init loads a TableDefinitionInfo, and after the
 * dialog closes the caller reads the result from the read-only properties. The width and alignment
 * editors are enabled only while the switch is checked, and when it is unchecked the properties
 * return fixed defaults instead of the editor values. OK stays disabled while the name is empty.
 */
using System;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.Tables.Settings;
using Talratra.Settings.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.Tables.UI
{
    public class frmTable : XtraFormExt
    {
        private System.ComponentModel.IContainer components;
        internal LabelControl lblName;
        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal TextEdit txtName;
        internal SimpleButton btnCancel;
        internal SimpleButton btnOK;
        internal LabelControl lblTitle;
        internal TextEdit txtTitle;
        internal LabelControl lblSwitch;
        internal CheckEdit chkSwitch;
        internal LabelControl lblFirstColumnWidth;
        internal LabelControl lblFirstColumnAlignment;
        internal LabelControl lblOtherColumnsWidth;
        internal LabelControl lblOtherColumnsAlignment;
        internal SpinEdit numFirstColumnWidth;
        internal SpinEdit numOtherColumnsWidth;
        internal ComboBoxEdit cmbFirstColumnAlignment;
        internal ComboBoxEdit cmbOtherColumnsAlignment;

        public frmTable(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;

            WINDOWNAME = "Testplan.Table";

            // The base layout is built before this form's own controls, and both must exist before
            // the combos are filled and the handlers are wired below.
            base.InitializeComponent();
            InitializeComponent();
            Icon = Resources.logo;

            // Each combo gets its own list from GetList, and index 0 is the value a caller sees
            // when Init is never called or leaves the switch unchecked.
            cmbFirstColumnAlignment.Properties.Items.AddRange(ColumnAlignmentInfo.GetList().ToArray());
            cmbFirstColumnAlignment.SelectedIndex = 0;

            cmbOtherColumnsAlignment.Properties.Items.AddRange(ColumnAlignmentInfo.GetList().ToArray());
            cmbOtherColumnsAlignment.SelectedIndex = 0;

            btnOK.Click += new EventHandler(BtnOK_Click);
            btnCancel.Click += new EventHandler(BtnCancel_Click);
            txtName.TextChanged += new EventHandler(TxtName_TextChanged);
            chkSwitch.CheckedChanged += new EventHandler(ChkSwitch_CheckedChanged);

            // Apply the initial enabled states once, since the handlers only run on later changes.
            TxtName_TextChanged(this, EventArgs.Empty);
            ChkSwitch_CheckedChanged(this, EventArgs.Empty);
        }

        /// <summary>
        /// Width and alignment are loaded only when the table has the switch on, so otherwise the
        /// editors keep the constructor's defaults. Setting chkSwitch.Checked raises
        /// CheckedChanged, which updates the enabled states.
        /// </summary>
        public void Init(TableDefinitionInfo table)
        {
            txtName.Text = table.DisplayName;
            txtTitle.Text = table.Title;
            chkSwitch.Checked = table.SwitchColumnsRows;

            if (chkSwitch.Checked)
            {
                // The stored width is truncated to an integer and then clamped to the spin
                // editor's 1 to 1000 range, so 2500.7 becomes 1000 and 0.4 becomes 1.
                numFirstColumnWidth.Value = Math.Max(Math.Min((decimal) (int) table.SwitchFirstColumnWidth, numFirstColumnWidth.Properties.MaxValue), numFirstColumnWidth.Properties.MinValue);
                numOtherColumnsWidth.Value = Math.Max(Math.Min((decimal) (int) table.SwitchOtherColumnsWidth, numOtherColumnsWidth.Properties.MaxValue), numOtherColumnsWidth.Properties.MinValue);
                cmbFirstColumnAlignment.SelectedItem = ColumnAlignmentInfo.GetByType(table.SwitchFirstColumnAlignment);
                cmbOtherColumnsAlignment.SelectedItem = ColumnAlignmentInfo.GetByType(table.SwitchOtherColumnsAlignment);
            }
        }

        public string DisplayName
        {
            get
            {
                return txtName.Text;
            }
        }

        public string Title
        {
            get
            {
                return txtTitle.Text;
            }
        }

        public bool SwitchColumnRows
        {
            get
            {
                return chkSwitch.Checked;
            }
        }

        public EnumColumnAlignment SwitchFirstColumnAlignment
        {
            get
            {
                // With the switch off, the combo is ignored and Left is returned.
                return chkSwitch.Checked ? (cmbFirstColumnAlignment.SelectedItem as ColumnAlignmentInfo).AlignmentType : EnumColumnAlignment.Left;
            }
        }

        public EnumColumnAlignment SwitchOtherColumnsAlignment
        {
            get
            {
                // With the switch off, Right is returned whatever the combo shows.
                return chkSwitch.Checked ? (cmbOtherColumnsAlignment.SelectedItem as ColumnAlignmentInfo).AlignmentType : EnumColumnAlignment.Right;
            }
        }

        public double SwitchFirstColumnWidth
        {
            get
            {
                // The decimal spin value becomes a double, and 5 is returned while the switch is
                // off.
                return chkSwitch.Checked ? (double) numFirstColumnWidth.Value : 5;
            }
        }

        public double SwitchOtherColumnsWidth
        {
            get
            {
                return chkSwitch.Checked ? (double) numOtherColumnsWidth.Value : 5;
            }
        }

        private void BtnOK_Click(object sender, EventArgs e)
        {
            // The caller reads the properties only after the dialog has closed with OK.
            DialogResult = System.Windows.Forms.DialogResult.OK;
            Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = System.Windows.Forms.DialogResult.Cancel;
            Close();
        }

        private void TxtName_TextChanged(object sender, EventArgs e)
        {
            // Any non-empty name, including whitespace, enables OK.
            btnOK.Enabled = txtName.Text.Length > 0;
        }

        private void ChkSwitch_CheckedChanged(object sender, EventArgs e)
        {
            // All four width and alignment editors follow the checkbox together.
            cmbFirstColumnAlignment.Enabled = chkSwitch.Checked;
            cmbOtherColumnsAlignment.Enabled = chkSwitch.Checked;
            numFirstColumnWidth.Enabled = chkSwitch.Checked;
            numOtherColumnsWidth.Enabled = chkSwitch.Checked;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Property setup runs between BeginInit and EndInit, and layout is suspended until every
        /// control has been placed in the grid. The spin limits of 1 and 1000 set here are the
        /// bounds that Init clamps to.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmTable));
            lblName = new LabelControl();
            txtName = new TextEdit();
            btnCancel = new SimpleButton();
            btnOK = new SimpleButton();
            lblTitle = new LabelControl();
            txtTitle = new TextEdit();
            lblSwitch = new LabelControl();
            chkSwitch = new CheckEdit();
            lblFirstColumnWidth = new LabelControl();
            lblFirstColumnAlignment = new LabelControl();
            lblOtherColumnsWidth = new LabelControl();
            lblOtherColumnsAlignment = new LabelControl();
            numFirstColumnWidth = new SpinEdit();
            numOtherColumnsWidth = new SpinEdit();
            cmbFirstColumnAlignment = new ComboBoxEdit();
            cmbOtherColumnsAlignment = new ComboBoxEdit();
            tlpMain = new System.Windows.Forms.TableLayoutPanel();
            ((System.ComponentModel.ISupportInitialize) txtName.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize) txtTitle.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize) chkSwitch.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize) numFirstColumnWidth.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize) numOtherColumnsWidth.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize) cmbFirstColumnAlignment.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize) cmbOtherColumnsAlignment.Properties).BeginInit();
            tlpMain.SuspendLayout();
            SuspendLayout();
            // 
            // lblName
            // 
            tlpMain.SetColumnSpan(lblName, 3);
            resources.ApplyResources(lblName, "lblName");
            lblName.Name = "lblName";
            // 
            // txtName
            // 
            tlpMain.SetColumnSpan(txtName, 3);
            resources.ApplyResources(txtName, "txtName");
            txtName.Name = "txtName";
            // 
            // btnCancel
            // 
            resources.ApplyResources(btnCancel, "btnCancel");
            btnCancel.Name = "btnCancel";
            // 
            // btnOK
            // 
            resources.ApplyResources(btnOK, "btnOK");
            tlpMain.SetColumnSpan(btnOK, 2);
            btnOK.Name = "btnOK";
            // 
            // lblTitle
            // 
            tlpMain.SetColumnSpan(lblTitle, 3);
            resources.ApplyResources(lblTitle, "lblTitle");
            lblTitle.Name = "lblTitle";
            // 
            // txtTitle
            // 
            tlpMain.SetColumnSpan(txtTitle, 3);
            resources.ApplyResources(txtTitle, "txtTitle");
            txtTitle.Name = "txtTitle";
            // 
            // lblSwitch
            // 
            tlpMain.SetColumnSpan(lblSwitch, 3);
            resources.ApplyResources(lblSwitch, "lblSwitch");
            lblSwitch.Name = "lblSwitch";
            // 
            // chkSwitch
            // 
            tlpMain.SetColumnSpan(chkSwitch, 3);
            resources.ApplyResources(chkSwitch, "chkSwitch");
            chkSwitch.Name = "chkSwitch";
            chkSwitch.Properties.Caption = resources.GetString("chkSwitch.Properties.Caption");
            // 
            // lblFirstColumnWidth
            // 
            resources.ApplyResources(lblFirstColumnWidth, "lblFirstColumnWidth");
            lblFirstColumnWidth.Name = "lblFirstColumnWidth";
            // 
            // lblFirstColumnAlignment
            // 
            resources.ApplyResources(lblFirstColumnAlignment, "lblFirstColumnAlignment");
            lblFirstColumnAlignment.Name = "lblFirstColumnAlignment";
            // 
            // lblOtherColumnsWidth
            // 
            resources.ApplyResources(lblOtherColumnsWidth, "lblOtherColumnsWidth");
            lblOtherColumnsWidth.Name = "lblOtherColumnsWidth";
            // 
            // lblOtherColumnsAlignment
            // 
            resources.ApplyResources(lblOtherColumnsAlignment, "lblOtherColumnsAlignment");
            lblOtherColumnsAlignment.Name = "lblOtherColumnsAlignment";
            // 
            // numFirstColumnWidth
            // 
            tlpMain.SetColumnSpan(numFirstColumnWidth, 2);
            resources.ApplyResources(numFirstColumnWidth, "numFirstColumnWidth");
            numFirstColumnWidth.Name = "numFirstColumnWidth";
            numFirstColumnWidth.Properties.Buttons.AddRange(new EditorButton[] {
                new EditorButton((ButtonPredefines) resources.GetObject("numFirstColumnWidth.Properties.Buttons"))});
            numFirstColumnWidth.Properties.IsFloatValue = false;
            numFirstColumnWidth.Properties.Mask.EditMask = resources.GetString("numFirstColumnWidth.Properties.Mask.EditMask");
            numFirstColumnWidth.Properties.MaxValue = new decimal(new int[] { 1000, 0, 0, 0 });
            numFirstColumnWidth.Properties.MinValue = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // numOtherColumnsWidth
            // 
            tlpMain.SetColumnSpan(numOtherColumnsWidth, 2);
            resources.ApplyResources(numOtherColumnsWidth, "numOtherColumnsWidth");
            numOtherColumnsWidth.Name = "numOtherColumnsWidth";
            numOtherColumnsWidth.Properties.Buttons.AddRange(new EditorButton[] {
                new EditorButton((ButtonPredefines) resources.GetObject("numOtherColumnsWidth.Properties.Buttons"))});
            numOtherColumnsWidth.Properties.MaxValue = new decimal(new int[] { 1000, 0, 0, 0 });
            numOtherColumnsWidth.Properties.MinValue = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // cmbFirstColumnAlignment
            // 
            tlpMain.SetColumnSpan(cmbFirstColumnAlignment, 2);
            resources.ApplyResources(cmbFirstColumnAlignment, "cmbFirstColumnAlignment");
            cmbFirstColumnAlignment.Name = "cmbFirstColumnAlignment";
            cmbFirstColumnAlignment.Properties.Buttons.AddRange(new EditorButton[] {
                new EditorButton((ButtonPredefines) resources.GetObject("cmbFirstColumnAlignment.Properties.Buttons"))});
            cmbFirstColumnAlignment.Properties.TextEditStyle = TextEditStyles.HideTextEditor;
            // 
            // cmbOtherColumnsAlignment
            // 
            tlpMain.SetColumnSpan(cmbOtherColumnsAlignment, 2);
            resources.ApplyResources(cmbOtherColumnsAlignment, "cmbOtherColumnsAlignment");
            cmbOtherColumnsAlignment.Name = "cmbOtherColumnsAlignment";
            cmbOtherColumnsAlignment.Properties.Buttons.AddRange(new EditorButton[] {
                new EditorButton((ButtonPredefines) resources.GetObject("cmbOtherColumnsAlignment.Properties.Buttons"))});
            cmbOtherColumnsAlignment.Properties.TextEditStyle = TextEditStyles.HideTextEditor;
            // 
            // tlpMain
            // 
            resources.ApplyResources(tlpMain, "tlpMain");
            tlpMain.Controls.Add(lblName, 1, 1);
            tlpMain.Controls.Add(txtName, 1, 2);
            tlpMain.Controls.Add(btnCancel, 3, 12);
            tlpMain.Controls.Add(lblTitle, 1, 3);
            tlpMain.Controls.Add(txtTitle, 1, 4);
            tlpMain.Controls.Add(lblSwitch, 1, 5);
            tlpMain.Controls.Add(chkSwitch, 1, 6);
            tlpMain.Controls.Add(lblFirstColumnWidth, 1, 7);
            tlpMain.Controls.Add(lblFirstColumnAlignment, 1, 8);
            tlpMain.Controls.Add(lblOtherColumnsWidth, 1, 9);
            tlpMain.Controls.Add(lblOtherColumnsAlignment, 1, 10);
            tlpMain.Controls.Add(numFirstColumnWidth, 2, 7);
            tlpMain.Controls.Add(numOtherColumnsWidth, 2, 9);
            tlpMain.Controls.Add(cmbFirstColumnAlignment, 2, 8);
            tlpMain.Controls.Add(cmbOtherColumnsAlignment, 2, 10);
            tlpMain.Controls.Add(btnOK, 1, 12);
            tlpMain.Name = "tlpMain";
            // 
            // frmTable
            // 
            resources.ApplyResources(this, "$this");
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            Controls.Add(tlpMain);
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "frmTable";
            ((System.ComponentModel.ISupportInitialize) txtName.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize) txtTitle.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize) chkSwitch.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize) numFirstColumnWidth.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize) numOtherColumnsWidth.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize) cmbFirstColumnAlignment.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize) cmbOtherColumnsAlignment.Properties).EndInit();
            tlpMain.ResumeLayout(false);
            tlpMain.PerformLayout();
            ResumeLayout(false);
        }
    }
}
