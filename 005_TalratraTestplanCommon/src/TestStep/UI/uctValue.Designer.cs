namespace Talratra.Testplan.Common.TestStep.UI
{
    partial class uctValue
    {
        /// <summary>
        /// Erforderliche Designervariable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Verwendete Ressourcen bereinigen.
        /// </summary>
        /// <param name="disposing">True, wenn verwaltete Ressourcen gelöscht werden sollen; andernfalls False.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Vom Komponenten-Designer generierter Code

        /// <summary>
        /// Erforderliche Methode für die Designerunterstützung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctValue));
            this.picErrorNotifier = new System.Windows.Forms.PictureBox();
            this.btnReferenceValue = new DevExpress.XtraEditors.SimpleButton();
            this.lblLowerDeviation = new DevExpress.XtraEditors.LabelControl();
            this.lblUpperDeviation = new DevExpress.XtraEditors.LabelControl();
            this.lblMinimumValue = new DevExpress.XtraEditors.LabelControl();
            this.lblMaximumValue = new DevExpress.XtraEditors.LabelControl();
            this.txtMinimumValue = new DevExpress.XtraEditors.TextEdit();
            this.txtMaximumValue = new DevExpress.XtraEditors.TextEdit();
            this.lblISO = new DevExpress.XtraEditors.LabelControl();
            this.txtPrecision = new DevExpress.XtraEditors.TextEdit();
            this.lblPrecision = new DevExpress.XtraEditors.LabelControl();
            this.txtNominalValue = new DevExpress.XtraEditors.TextEdit();
            this.lblUnit = new DevExpress.XtraEditors.LabelControl();
            this.lblNominalValue = new DevExpress.XtraEditors.LabelControl();
            this.cmbDimensionType = new DevExpress.XtraEditors.ComboBoxEdit();
            this.cmbUnit = new DevExpress.XtraEditors.ComboBoxEdit();
            this.lblTolerancePrecision = new DevExpress.XtraEditors.LabelControl();
            this.txtTolerancePrecision = new DevExpress.XtraEditors.TextEdit();
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.uctLowerDeviation = new Talratra.Testplan.Common.TestStep.UI.uctDeviation();
            this.uctUpperDeviation = new Talratra.Testplan.Common.TestStep.UI.uctDeviation();
            this.uctISODeviation = new Talratra.Testplan.Common.TestStep.UI.uctISODeviation();
            this.lblDeviationType = new DevExpress.XtraEditors.LabelControl();
            this.cmbDeviationType = new DevExpress.XtraEditors.ComboBoxEdit();
            ((System.ComponentModel.ISupportInitialize)(this.picErrorNotifier)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMinimumValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMaximumValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPrecision.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNominalValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDimensionType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUnit.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTolerancePrecision.Properties)).BeginInit();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDeviationType.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // picErrorNotifier
            // 
            this.picErrorNotifier.BackColor = System.Drawing.Color.White;
            this.picErrorNotifier.Image = global::Talratra.Testplan.Common.Properties.Resources.exclamation_circle;
            resources.ApplyResources(this.picErrorNotifier, "picErrorNotifier");
            this.picErrorNotifier.Name = "picErrorNotifier";
            this.picErrorNotifier.TabStop = false;
            // 
            // btnReferenceValue
            // 
            resources.ApplyResources(this.btnReferenceValue, "btnReferenceValue");
            this.btnReferenceValue.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.right_16;
            this.btnReferenceValue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnReferenceValue.Name = "btnReferenceValue";
            // 
            // lblLowerDeviation
            // 
            this.lblLowerDeviation.Appearance.Options.UseTextOptions = true;
            this.lblLowerDeviation.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblLowerDeviation, 2);
            resources.ApplyResources(this.lblLowerDeviation, "lblLowerDeviation");
            this.lblLowerDeviation.Name = "lblLowerDeviation";
            // 
            // lblUpperDeviation
            // 
            this.lblUpperDeviation.Appearance.Options.UseTextOptions = true;
            this.lblUpperDeviation.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblUpperDeviation, 2);
            resources.ApplyResources(this.lblUpperDeviation, "lblUpperDeviation");
            this.lblUpperDeviation.Name = "lblUpperDeviation";
            // 
            // lblMinimumValue
            // 
            this.lblMinimumValue.Appearance.Options.UseTextOptions = true;
            this.lblMinimumValue.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblMinimumValue, 2);
            resources.ApplyResources(this.lblMinimumValue, "lblMinimumValue");
            this.lblMinimumValue.Name = "lblMinimumValue";
            // 
            // lblMaximumValue
            // 
            this.lblMaximumValue.Appearance.Options.UseTextOptions = true;
            this.lblMaximumValue.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblMaximumValue, 2);
            resources.ApplyResources(this.lblMaximumValue, "lblMaximumValue");
            this.lblMaximumValue.Name = "lblMaximumValue";
            // 
            // txtMinimumValue
            // 
            this.tlpMain.SetColumnSpan(this.txtMinimumValue, 2);
            resources.ApplyResources(this.txtMinimumValue, "txtMinimumValue");
            this.txtMinimumValue.Name = "txtMinimumValue";
            this.txtMinimumValue.Properties.ReadOnly = true;
            // 
            // txtMaximumValue
            // 
            this.tlpMain.SetColumnSpan(this.txtMaximumValue, 2);
            resources.ApplyResources(this.txtMaximumValue, "txtMaximumValue");
            this.txtMaximumValue.Name = "txtMaximumValue";
            this.txtMaximumValue.Properties.ReadOnly = true;
            // 
            // lblISO
            // 
            this.lblISO.Appearance.Options.UseTextOptions = true;
            this.lblISO.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblISO, 4);
            resources.ApplyResources(this.lblISO, "lblISO");
            this.lblISO.Name = "lblISO";
            // 
            // txtPrecision
            // 
            this.tlpMain.SetColumnSpan(this.txtPrecision, 2);
            resources.ApplyResources(this.txtPrecision, "txtPrecision");
            this.txtPrecision.Name = "txtPrecision";
            // 
            // lblPrecision
            // 
            this.lblPrecision.Appearance.Options.UseTextOptions = true;
            this.lblPrecision.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblPrecision, 2);
            resources.ApplyResources(this.lblPrecision, "lblPrecision");
            this.lblPrecision.Name = "lblPrecision";
            // 
            // txtNominalValue
            // 
            this.tlpMain.SetColumnSpan(this.txtNominalValue, 2);
            resources.ApplyResources(this.txtNominalValue, "txtNominalValue");
            this.txtNominalValue.Name = "txtNominalValue";
            // 
            // lblUnit
            // 
            this.lblUnit.Appearance.Options.UseTextOptions = true;
            this.lblUnit.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblUnit, 2);
            resources.ApplyResources(this.lblUnit, "lblUnit");
            this.lblUnit.Name = "lblUnit";
            // 
            // lblNominalValue
            // 
            this.lblNominalValue.Appearance.Options.UseTextOptions = true;
            this.lblNominalValue.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblNominalValue, 4);
            resources.ApplyResources(this.lblNominalValue, "lblNominalValue");
            this.lblNominalValue.Name = "lblNominalValue";
            // 
            // cmbDimensionType
            // 
            this.tlpMain.SetColumnSpan(this.cmbDimensionType, 2);
            resources.ApplyResources(this.cmbDimensionType, "cmbDimensionType");
            this.cmbDimensionType.Name = "cmbDimensionType";
            this.cmbDimensionType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbDimensionType.Properties.Buttons"))))});
            this.cmbDimensionType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // cmbUnit
            // 
            this.tlpMain.SetColumnSpan(this.cmbUnit, 2);
            resources.ApplyResources(this.cmbUnit, "cmbUnit");
            this.cmbUnit.Name = "cmbUnit";
            this.cmbUnit.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbUnit.Properties.Buttons"))))});
            this.cmbUnit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // lblTolerancePrecision
            // 
            this.lblTolerancePrecision.Appearance.Options.UseTextOptions = true;
            this.lblTolerancePrecision.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblTolerancePrecision, 2);
            resources.ApplyResources(this.lblTolerancePrecision, "lblTolerancePrecision");
            this.lblTolerancePrecision.Name = "lblTolerancePrecision";
            // 
            // txtTolerancePrecision
            // 
            this.tlpMain.SetColumnSpan(this.txtTolerancePrecision, 2);
            resources.ApplyResources(this.txtTolerancePrecision, "txtTolerancePrecision");
            this.txtTolerancePrecision.Name = "txtTolerancePrecision";
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.btnReferenceValue, 4, 5);
            this.tlpMain.Controls.Add(this.lblLowerDeviation, 0, 8);
            this.tlpMain.Controls.Add(this.lblUpperDeviation, 2, 8);
            this.tlpMain.Controls.Add(this.lblMinimumValue, 0, 10);
            this.tlpMain.Controls.Add(this.lblMaximumValue, 2, 10);
            this.tlpMain.Controls.Add(this.txtMinimumValue, 0, 11);
            this.tlpMain.Controls.Add(this.txtMaximumValue, 2, 11);
            this.tlpMain.Controls.Add(this.uctLowerDeviation, 0, 9);
            this.tlpMain.Controls.Add(this.uctUpperDeviation, 2, 9);
            this.tlpMain.Controls.Add(this.lblISO, 0, 6);
            this.tlpMain.Controls.Add(this.uctISODeviation, 0, 7);
            this.tlpMain.Controls.Add(this.lblDeviationType, 0, 4);
            this.tlpMain.Controls.Add(this.cmbDeviationType, 0, 5);
            this.tlpMain.Controls.Add(this.txtPrecision, 2, 3);
            this.tlpMain.Controls.Add(this.lblPrecision, 2, 2);
            this.tlpMain.Controls.Add(this.txtNominalValue, 2, 1);
            this.tlpMain.Controls.Add(this.lblUnit, 0, 2);
            this.tlpMain.Controls.Add(this.lblNominalValue, 0, 0);
            this.tlpMain.Controls.Add(this.cmbDimensionType, 0, 1);
            this.tlpMain.Controls.Add(this.cmbUnit, 0, 3);
            this.tlpMain.Controls.Add(this.lblTolerancePrecision, 0, 12);
            this.tlpMain.Controls.Add(this.txtTolerancePrecision, 0, 13);
            this.tlpMain.Name = "tlpMain";
            // 
            // uctLowerDeviation
            // 
            this.uctLowerDeviation.Activated = false;
            this.tlpMain.SetColumnSpan(this.uctLowerDeviation, 2);
            resources.ApplyResources(this.uctLowerDeviation, "uctLowerDeviation");
            this.uctLowerDeviation.ErrorActive = false;
            this.uctLowerDeviation.Name = "uctLowerDeviation";
            this.uctLowerDeviation.Precision = 0;
            this.uctLowerDeviation.Value = null;
            // 
            // uctUpperDeviation
            // 
            this.uctUpperDeviation.Activated = false;
            this.tlpMain.SetColumnSpan(this.uctUpperDeviation, 2);
            resources.ApplyResources(this.uctUpperDeviation, "uctUpperDeviation");
            this.uctUpperDeviation.ErrorActive = false;
            this.uctUpperDeviation.Name = "uctUpperDeviation";
            this.uctUpperDeviation.Precision = 0;
            this.uctUpperDeviation.Value = null;
            // 
            // uctISODeviation
            // 
            this.uctISODeviation.Activated = false;
            this.tlpMain.SetColumnSpan(this.uctISODeviation, 4);
            resources.ApplyResources(this.uctISODeviation, "uctISODeviation");
            this.uctISODeviation.ErrorActive = false;
            this.uctISODeviation.Name = "uctISODeviation";
            this.uctISODeviation.Value = null;
            // 
            // lblDeviationType
            // 
            this.lblDeviationType.Appearance.Options.UseTextOptions = true;
            this.lblDeviationType.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblDeviationType, 4);
            resources.ApplyResources(this.lblDeviationType, "lblDeviationType");
            this.lblDeviationType.Name = "lblDeviationType";
            // 
            // cmbDeviationType
            // 
            this.tlpMain.SetColumnSpan(this.cmbDeviationType, 3);
            resources.ApplyResources(this.cmbDeviationType, "cmbDeviationType");
            this.cmbDeviationType.Name = "cmbDeviationType";
            this.cmbDeviationType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbDeviationType.Properties.Buttons"))))});
            this.cmbDeviationType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // uctValue
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.picErrorNotifier);
            this.Controls.Add(this.tlpMain);
            this.Name = "uctValue";
            ((System.ComponentModel.ISupportInitialize)(this.picErrorNotifier)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMinimumValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMaximumValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPrecision.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNominalValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDimensionType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUnit.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTolerancePrecision.Properties)).EndInit();
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDeviationType.Properties)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        internal uctDeviation uctUpperDeviation;
        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.SimpleButton btnReferenceValue;
        internal DevExpress.XtraEditors.LabelControl lblLowerDeviation;
        internal DevExpress.XtraEditors.LabelControl lblUpperDeviation;
        internal DevExpress.XtraEditors.LabelControl lblMinimumValue;
        internal DevExpress.XtraEditors.LabelControl lblMaximumValue;
        internal DevExpress.XtraEditors.TextEdit txtMinimumValue;
        internal DevExpress.XtraEditors.TextEdit txtMaximumValue;
        internal uctDeviation uctLowerDeviation;
        internal DevExpress.XtraEditors.LabelControl lblISO;
        internal uctISODeviation uctISODeviation;
        internal DevExpress.XtraEditors.LabelControl lblDeviationType;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbDeviationType;
        internal DevExpress.XtraEditors.TextEdit txtPrecision;
        internal DevExpress.XtraEditors.LabelControl lblPrecision;
        internal DevExpress.XtraEditors.TextEdit txtNominalValue;
        internal DevExpress.XtraEditors.LabelControl lblUnit;
        internal DevExpress.XtraEditors.LabelControl lblNominalValue;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbDimensionType;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbUnit;
        internal DevExpress.XtraEditors.LabelControl lblTolerancePrecision;
        internal DevExpress.XtraEditors.TextEdit txtTolerancePrecision;
        internal System.Windows.Forms.PictureBox picErrorNotifier;
    }
}
