namespace Talratra.Testplan.Common.TestStep.UI
{
    partial class uctGeometricTolerance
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

        #region Component Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctGeometricTolerance));
            this.lblSymbol = new DevExpress.XtraEditors.LabelControl();
            this.txtSymbol = new DevExpress.XtraEditors.TextEdit();
            this.lblTolerance1 = new DevExpress.XtraEditors.LabelControl();
            this.txtTolerance1 = new DevExpress.XtraEditors.TextEdit();
            this.lblTolerance2 = new DevExpress.XtraEditors.LabelControl();
            this.txtTolerance2 = new DevExpress.XtraEditors.TextEdit();
            this.lblDatum1 = new DevExpress.XtraEditors.LabelControl();
            this.txtDatum1 = new DevExpress.XtraEditors.TextEdit();
            this.lblDatum2 = new DevExpress.XtraEditors.LabelControl();
            this.txtDatum2 = new DevExpress.XtraEditors.TextEdit();
            this.lblDatum3 = new DevExpress.XtraEditors.LabelControl();
            this.txtDatum3 = new DevExpress.XtraEditors.TextEdit();
            this.lblNotes = new DevExpress.XtraEditors.LabelControl();
            this.txtNotes = new DevExpress.XtraEditors.TextEdit();
            this.lblPreview = new DevExpress.XtraEditors.LabelControl();
            this.txtPreview = new DevExpress.XtraEditors.TextEdit();
            this.btnAddSymbol = new DevExpress.XtraEditors.SimpleButton();
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            ((System.ComponentModel.ISupportInitialize)(this.txtSymbol.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTolerance1.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTolerance2.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatum1.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatum2.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatum3.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNotes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPreview.Properties)).BeginInit();
            this.tlpMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblSymbol
            // 
            this.lblSymbol.Appearance.Options.UseTextOptions = true;
            this.lblSymbol.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblSymbol, 2);
            resources.ApplyResources(this.lblSymbol, "lblSymbol");
            this.lblSymbol.Name = "lblSymbol";
            // 
            // txtSymbol
            // 
            resources.ApplyResources(this.txtSymbol, "txtSymbol");
            this.txtSymbol.Name = "txtSymbol";
            this.txtSymbol.Properties.Appearance.Font = ((System.Drawing.Font)(resources.GetObject("txtSymbol.Properties.Appearance.Font")));
            this.txtSymbol.Properties.Appearance.Options.UseFont = true;
            // 
            // lblTolerance1
            // 
            this.lblTolerance1.Appearance.Options.UseTextOptions = true;
            this.lblTolerance1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblTolerance1, 2);
            resources.ApplyResources(this.lblTolerance1, "lblTolerance1");
            this.lblTolerance1.Name = "lblTolerance1";
            // 
            // txtTolerance1
            // 
            this.tlpMain.SetColumnSpan(this.txtTolerance1, 2);
            resources.ApplyResources(this.txtTolerance1, "txtTolerance1");
            this.txtTolerance1.Name = "txtTolerance1";
            // 
            // lblTolerance2
            // 
            this.lblTolerance2.Appearance.Options.UseTextOptions = true;
            this.lblTolerance2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblTolerance2, 2);
            resources.ApplyResources(this.lblTolerance2, "lblTolerance2");
            this.lblTolerance2.Name = "lblTolerance2";
            // 
            // txtTolerance2
            // 
            this.tlpMain.SetColumnSpan(this.txtTolerance2, 2);
            resources.ApplyResources(this.txtTolerance2, "txtTolerance2");
            this.txtTolerance2.Name = "txtTolerance2";
            this.txtTolerance2.Properties.ReadOnly = true;
            // 
            // lblDatum1
            // 
            this.lblDatum1.Appearance.Options.UseTextOptions = true;
            this.lblDatum1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblDatum1, 2);
            resources.ApplyResources(this.lblDatum1, "lblDatum1");
            this.lblDatum1.Name = "lblDatum1";
            // 
            // txtDatum1
            // 
            this.tlpMain.SetColumnSpan(this.txtDatum1, 2);
            resources.ApplyResources(this.txtDatum1, "txtDatum1");
            this.txtDatum1.Name = "txtDatum1";
            // 
            // lblDatum2
            // 
            this.lblDatum2.Appearance.Options.UseTextOptions = true;
            this.lblDatum2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblDatum2, 2);
            resources.ApplyResources(this.lblDatum2, "lblDatum2");
            this.lblDatum2.Name = "lblDatum2";
            // 
            // txtDatum2
            // 
            this.tlpMain.SetColumnSpan(this.txtDatum2, 2);
            resources.ApplyResources(this.txtDatum2, "txtDatum2");
            this.txtDatum2.Name = "txtDatum2";
            this.txtDatum2.Properties.ReadOnly = true;
            // 
            // lblDatum3
            // 
            this.lblDatum3.Appearance.Options.UseTextOptions = true;
            this.lblDatum3.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblDatum3, 2);
            resources.ApplyResources(this.lblDatum3, "lblDatum3");
            this.lblDatum3.Name = "lblDatum3";
            // 
            // txtDatum3
            // 
            this.tlpMain.SetColumnSpan(this.txtDatum3, 2);
            resources.ApplyResources(this.txtDatum3, "txtDatum3");
            this.txtDatum3.Name = "txtDatum3";
            this.txtDatum3.Properties.ReadOnly = true;
            // 
            // lblNotes
            // 
            this.lblNotes.Appearance.Options.UseTextOptions = true;
            this.lblNotes.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblNotes, 2);
            resources.ApplyResources(this.lblNotes, "lblNotes");
            this.lblNotes.Name = "lblNotes";
            // 
            // txtNotes
            // 
            this.tlpMain.SetColumnSpan(this.txtNotes, 2);
            resources.ApplyResources(this.txtNotes, "txtNotes");
            this.txtNotes.Name = "txtNotes";
            // 
            // lblPreview
            // 
            this.lblPreview.Appearance.Options.UseTextOptions = true;
            this.lblPreview.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
            this.tlpMain.SetColumnSpan(this.lblPreview, 2);
            resources.ApplyResources(this.lblPreview, "lblPreview");
            this.lblPreview.Name = "lblPreview";
            // 
            // txtPreview
            // 
            this.tlpMain.SetColumnSpan(this.txtPreview, 2);
            resources.ApplyResources(this.txtPreview, "txtPreview");
            this.txtPreview.Name = "txtPreview";
            this.txtPreview.Properties.Appearance.Font = ((System.Drawing.Font)(resources.GetObject("txtPreview.Properties.Appearance.Font")));
            this.txtPreview.Properties.Appearance.Options.UseFont = true;
            this.txtPreview.Properties.Appearance.Options.UseTextOptions = true;
            this.txtPreview.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.txtPreview.Properties.ReadOnly = true;
            this.tlpMain.SetRowSpan(this.txtPreview, 2);
            // 
            // btnAddSymbol
            // 
            resources.ApplyResources(this.btnAddSymbol, "btnAddSymbol");
            this.btnAddSymbol.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.right_16;
            this.btnAddSymbol.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft;
            this.btnAddSymbol.Name = "btnAddSymbol";
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.lblSymbol, 0, 0);
            this.tlpMain.Controls.Add(this.txtSymbol, 0, 1);
            this.tlpMain.Controls.Add(this.lblTolerance1, 0, 2);
            this.tlpMain.Controls.Add(this.txtTolerance1, 0, 3);
            this.tlpMain.Controls.Add(this.lblTolerance2, 0, 4);
            this.tlpMain.Controls.Add(this.txtTolerance2, 0, 5);
            this.tlpMain.Controls.Add(this.lblDatum1, 0, 6);
            this.tlpMain.Controls.Add(this.txtDatum1, 0, 7);
            this.tlpMain.Controls.Add(this.lblDatum2, 0, 8);
            this.tlpMain.Controls.Add(this.txtDatum2, 0, 9);
            this.tlpMain.Controls.Add(this.lblDatum3, 0, 10);
            this.tlpMain.Controls.Add(this.txtDatum3, 0, 11);
            this.tlpMain.Controls.Add(this.lblNotes, 0, 12);
            this.tlpMain.Controls.Add(this.txtNotes, 0, 13);
            this.tlpMain.Controls.Add(this.lblPreview, 0, 15);
            this.tlpMain.Controls.Add(this.txtPreview, 0, 16);
            this.tlpMain.Controls.Add(this.btnAddSymbol, 1, 1);
            this.tlpMain.Name = "tlpMain";
            // 
            // uctGeometricTolerance
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "uctGeometricTolerance";
            ((System.ComponentModel.ISupportInitialize)(this.txtSymbol.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTolerance1.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTolerance2.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatum1.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatum2.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatum3.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNotes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPreview.Properties)).EndInit();
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            this.ResumeLayout(false);
        }

        #endregion

        internal DevExpress.XtraEditors.LabelControl lblSymbol;
        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.TextEdit txtSymbol;
        internal DevExpress.XtraEditors.LabelControl lblTolerance1;
        internal DevExpress.XtraEditors.TextEdit txtTolerance1;
        internal DevExpress.XtraEditors.LabelControl lblTolerance2;
        internal DevExpress.XtraEditors.TextEdit txtTolerance2;
        internal DevExpress.XtraEditors.LabelControl lblDatum1;
        internal DevExpress.XtraEditors.TextEdit txtDatum1;
        internal DevExpress.XtraEditors.LabelControl lblDatum2;
        internal DevExpress.XtraEditors.TextEdit txtDatum2;
        internal DevExpress.XtraEditors.LabelControl lblDatum3;
        internal DevExpress.XtraEditors.TextEdit txtDatum3;
        internal DevExpress.XtraEditors.LabelControl lblNotes;
        internal DevExpress.XtraEditors.TextEdit txtNotes;
        internal DevExpress.XtraEditors.LabelControl lblPreview;
        internal DevExpress.XtraEditors.TextEdit txtPreview;
        internal DevExpress.XtraEditors.SimpleButton btnAddSymbol;
    }
}
