namespace Talratra.Testplan.Common.TestStep.UI
{
    partial class uctValueCompact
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

        /// <summary>
        /// Required method for Designer support.
        /// </summary>
        private void InitializeComponent()
        {
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.txtValue = new DevExpress.XtraEditors.TextEdit();
            this.btnEditValue = new DevExpress.XtraEditors.SimpleButton();
            this.picErrorNotifier = new System.Windows.Forms.PictureBox();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picErrorNotifier)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            this.tlpMain.ColumnCount = 2;
            this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 22F));
            this.tlpMain.Controls.Add(this.txtValue, 0, 0);
            this.tlpMain.Controls.Add(this.btnEditValue, 1, 0);
            this.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpMain.Location = new System.Drawing.Point(0, 0);
            this.tlpMain.Margin = new System.Windows.Forms.Padding(0);
            this.tlpMain.Name = "tlpMain";
            this.tlpMain.RowCount = 1;
            this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlpMain.Size = new System.Drawing.Size(275, 24);
            this.tlpMain.TabIndex = 19;
            // 
            // txtValue
            // 
            this.txtValue.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtValue.Location = new System.Drawing.Point(0, 2);
            this.txtValue.Margin = new System.Windows.Forms.Padding(0, 2, 3, 2);
            this.txtValue.Name = "txtValue";
            this.txtValue.Size = new System.Drawing.Size(250, 20);
            this.txtValue.TabIndex = 0;
            // 
            // btnEditValue
            // 
            this.btnEditValue.Dock = System.Windows.Forms.DockStyle.Fill;
            this.btnEditValue.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.right_16;
            this.btnEditValue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnEditValue.Location = new System.Drawing.Point(255, 2);
            this.btnEditValue.Margin = new System.Windows.Forms.Padding(2, 2, 0, 2);
            this.btnEditValue.Name = "btnEditValue";
            this.btnEditValue.Size = new System.Drawing.Size(20, 20);
            this.btnEditValue.TabIndex = 1;
            // 
            // picErrorNotifier
            // 
            this.picErrorNotifier.BackColor = System.Drawing.Color.White;
            this.picErrorNotifier.Image = global::Talratra.Testplan.Common.Properties.Resources.exclamation_circle;
            this.picErrorNotifier.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.picErrorNotifier.Location = new System.Drawing.Point(0, 0);
            this.picErrorNotifier.Name = "picErrorNotifier";
            this.picErrorNotifier.Size = new System.Drawing.Size(18, 18);
            this.picErrorNotifier.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.picErrorNotifier.TabIndex = 20;
            this.picErrorNotifier.TabStop = false;
            // 
            // uctValueCompact
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.picErrorNotifier);
            this.Controls.Add(this.tlpMain);
            this.Name = "uctValueCompact";
            this.Size = new System.Drawing.Size(275, 24);
            this.tlpMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.txtValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picErrorNotifier)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.TextEdit txtValue;
        internal DevExpress.XtraEditors.SimpleButton btnEditValue;
        internal System.Windows.Forms.PictureBox picErrorNotifier;
    }
}
