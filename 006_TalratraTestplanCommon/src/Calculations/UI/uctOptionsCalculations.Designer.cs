namespace Talratra.Testplan.Common.Calculations.UI
{
    partial class uctOptionsCalculations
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
            grpCalculations = new System.Windows.Forms.GroupBox();
            tlpMappings = new System.Windows.Forms.TableLayoutPanel();
            btnNewCalculation = new DevExpress.XtraEditors.SimpleButton();
            lblTestStepTypes = new System.Windows.Forms.Label();
            cmbExportTypes = new DevExpress.XtraEditors.ComboBoxEdit();
            lvCalculations = new System.Windows.Forms.ListView();
            chName = new System.Windows.Forms.ColumnHeader();
            btnDeleteCalculation = new DevExpress.XtraEditors.SimpleButton();
            btnEditCalculation = new DevExpress.XtraEditors.SimpleButton();
            grpCalculations.SuspendLayout();
            tlpMappings.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)cmbExportTypes.Properties).BeginInit();
            SuspendLayout();
            // 
            // grpCalculations
            // 
            grpCalculations.Controls.Add(tlpMappings);
            grpCalculations.Dock = System.Windows.Forms.DockStyle.Fill;
            grpCalculations.Location = new System.Drawing.Point(0, 0);
            grpCalculations.Name = "grpCalculations";
            grpCalculations.Size = new System.Drawing.Size(625, 463);
            grpCalculations.TabIndex = 3;
            grpCalculations.TabStop = false;
            grpCalculations.Text = "Calculations";
            // 
            // tlpMappings
            // 
            tlpMappings.ColumnCount = 5;
            tlpMappings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5F));
            tlpMappings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120F));
            tlpMappings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            tlpMappings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            tlpMappings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 36F));
            tlpMappings.Controls.Add(btnNewCalculation, 4, 3);
            tlpMappings.Controls.Add(lblTestStepTypes, 1, 1);
            tlpMappings.Controls.Add(cmbExportTypes, 2, 1);
            tlpMappings.Controls.Add(lvCalculations, 1, 3);
            tlpMappings.Controls.Add(btnDeleteCalculation, 4, 5);
            tlpMappings.Controls.Add(btnEditCalculation, 4, 4);
            tlpMappings.Dock = System.Windows.Forms.DockStyle.Fill;
            tlpMappings.Location = new System.Drawing.Point(3, 16);
            tlpMappings.Name = "tlpMappings";
            tlpMappings.RowCount = 7;
            tlpMappings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5F));
            tlpMappings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24F));
            tlpMappings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5F));
            tlpMappings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29F));
            tlpMappings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29F));
            tlpMappings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            tlpMappings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5F));
            tlpMappings.Size = new System.Drawing.Size(619, 444);
            tlpMappings.TabIndex = 0;
            // 
            // btnNewCalculation
            // 
            btnNewCalculation.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            btnNewCalculation.ImageOptions.Image = Properties.Resources.plus_16;
            btnNewCalculation.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            btnNewCalculation.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            btnNewCalculation.Location = new System.Drawing.Point(594, 35);
            btnNewCalculation.Margin = new System.Windows.Forms.Padding(1);
            btnNewCalculation.Name = "btnNewCalculation";
            btnNewCalculation.Size = new System.Drawing.Size(24, 24);
            btnNewCalculation.TabIndex = 6;
            // 
            // lblTestStepTypes
            // 
            lblTestStepTypes.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
            lblTestStepTypes.AutoSize = true;
            lblTestStepTypes.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            lblTestStepTypes.Location = new System.Drawing.Point(8, 5);
            lblTestStepTypes.Name = "lblTestStepTypes";
            lblTestStepTypes.Size = new System.Drawing.Size(83, 24);
            lblTestStepTypes.TabIndex = 0;
            lblTestStepTypes.Text = "Teststep Types:";
            lblTestStepTypes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // cmbExportTypes
            // 
            cmbExportTypes.Dock = System.Windows.Forms.DockStyle.Fill;
            cmbExportTypes.Location = new System.Drawing.Point(128, 8);
            cmbExportTypes.Name = "cmbExportTypes";
            cmbExportTypes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo) });
            cmbExportTypes.Size = new System.Drawing.Size(223, 20);
            cmbExportTypes.TabIndex = 1;
            // 
            // lvCalculations
            // 
            lvCalculations.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] { chName });
            tlpMappings.SetColumnSpan(lvCalculations, 3);
            lvCalculations.Dock = System.Windows.Forms.DockStyle.Fill;
            lvCalculations.FullRowSelect = true;
            lvCalculations.HideSelection = false;
            lvCalculations.Location = new System.Drawing.Point(8, 37);
            lvCalculations.MultiSelect = false;
            lvCalculations.Name = "lvCalculations";
            tlpMappings.SetRowSpan(lvCalculations, 3);
            lvCalculations.Size = new System.Drawing.Size(572, 399);
            lvCalculations.TabIndex = 2;
            lvCalculations.UseCompatibleStateImageBehavior = false;
            lvCalculations.View = System.Windows.Forms.View.Details;
            // 
            // chName
            // 
            chName.Text = "Name";
            chName.Width = 419;
            // 
            // btnDeleteCalculation
            // 
            btnDeleteCalculation.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            btnDeleteCalculation.Enabled = false;
            btnDeleteCalculation.ImageOptions.Image = Properties.Resources.minus_16;
            btnDeleteCalculation.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            btnDeleteCalculation.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            btnDeleteCalculation.Location = new System.Drawing.Point(594, 93);
            btnDeleteCalculation.Margin = new System.Windows.Forms.Padding(1);
            btnDeleteCalculation.Name = "btnDeleteCalculation";
            btnDeleteCalculation.Size = new System.Drawing.Size(24, 24);
            btnDeleteCalculation.TabIndex = 5;
            // 
            // btnEditCalculation
            // 
            btnEditCalculation.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            btnEditCalculation.Enabled = false;
            btnEditCalculation.ImageOptions.Image = Properties.Resources.pencil_16;
            btnEditCalculation.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            btnEditCalculation.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            btnEditCalculation.Location = new System.Drawing.Point(594, 64);
            btnEditCalculation.Margin = new System.Windows.Forms.Padding(1);
            btnEditCalculation.Name = "btnEditCalculation";
            btnEditCalculation.Size = new System.Drawing.Size(24, 24);
            btnEditCalculation.TabIndex = 4;
            // 
            // uctOptionsCalculations
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            Controls.Add(grpCalculations);
            Name = "uctOptionsCalculations";
            Size = new System.Drawing.Size(625, 463);
            grpCalculations.ResumeLayout(false);
            tlpMappings.ResumeLayout(false);
            tlpMappings.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)cmbExportTypes.Properties).EndInit();
            ResumeLayout(false);

        }

        #endregion

        internal System.Windows.Forms.GroupBox grpCalculations;
        internal System.Windows.Forms.TableLayoutPanel tlpMappings;
        internal DevExpress.XtraEditors.SimpleButton btnNewCalculation;
        internal System.Windows.Forms.Label lblTestStepTypes;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbExportTypes;
        internal System.Windows.Forms.ListView lvCalculations;
        internal System.Windows.Forms.ColumnHeader chName;
        internal DevExpress.XtraEditors.SimpleButton btnDeleteCalculation;
        internal DevExpress.XtraEditors.SimpleButton btnEditCalculation;
    }
}
