namespace Talratra.Testplan.Common.TestStep.UI
{
    public partial class uctDimension
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctDimension));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.lblDimensionClass = new DevExpress.XtraEditors.LabelControl();
            this.cmbDimensionClass = new DevExpress.XtraEditors.ComboBoxEdit();
            this.uctNominalValue = new Talratra.Testplan.Common.TestStep.UI.uctValue();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDimensionClass.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.lblDimensionClass, 0, 0);
            this.tlpMain.Controls.Add(this.cmbDimensionClass, 0, 1);
            this.tlpMain.Controls.Add(this.uctNominalValue, 0, 2);
            this.tlpMain.Name = "tlpMain";
            // 
            // lblDimensionClass
            // 
            this.lblDimensionClass.Appearance.Options.UseTextOptions = true;
            this.lblDimensionClass.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblDimensionClass, 2);
            resources.ApplyResources(this.lblDimensionClass, "lblDimensionClass");
            this.lblDimensionClass.Name = "lblDimensionClass";
            // 
            // cmbDimensionClass
            // 
            this.tlpMain.SetColumnSpan(this.cmbDimensionClass, 2);
            resources.ApplyResources(this.cmbDimensionClass, "cmbDimensionClass");
            this.cmbDimensionClass.Name = "cmbDimensionClass";
            this.cmbDimensionClass.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbDimensionClass.Properties.Buttons"))))});
            this.cmbDimensionClass.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            // 
            // uctNominalValue
            // 
            this.tlpMain.SetColumnSpan(this.uctNominalValue, 2);
            resources.ApplyResources(this.uctNominalValue, "uctNominalValue");
            this.uctNominalValue.Name = "uctNominalValue";
            // 
            // uctDimension
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "uctDimension";
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDimensionClass.Properties)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tlpMain;
        private DevExpress.XtraEditors.LabelControl lblDimensionClass;
        private DevExpress.XtraEditors.ComboBoxEdit cmbDimensionClass;
        private uctValue uctNominalValue;
    }
}
