namespace Norverio.Common.UI
{
    partial class frmMessage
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMessage));
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.pibErrorSymbol = new System.Windows.Forms.PictureBox();
            this.lblMessage = new System.Windows.Forms.Label();
            this.btnOK = new System.Windows.Forms.Button();
            this.lblRequestLicense = new System.Windows.Forms.LinkLabel();
            this.lblActiveLicense = new System.Windows.Forms.LinkLabel();
            this.lblSettings = new System.Windows.Forms.LinkLabel();
            this.tableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pibErrorSymbol)).BeginInit();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            resources.ApplyResources(this.tableLayoutPanel1, "tableLayoutPanel1");
            this.tableLayoutPanel1.Controls.Add(this.pibErrorSymbol, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.lblMessage, 2, 1);
            this.tableLayoutPanel1.Controls.Add(this.btnOK, 3, 3);
            this.tableLayoutPanel1.Controls.Add(this.lblRequestLicense, 1, 4);
            this.tableLayoutPanel1.Controls.Add(this.lblActiveLicense, 5, 4);
            this.tableLayoutPanel1.Controls.Add(this.lblSettings, 3, 4);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            // 
            // pibErrorSymbol
            // 
            resources.ApplyResources(this.pibErrorSymbol, "pibErrorSymbol");
            this.pibErrorSymbol.Image = global::Norverio.Common.Properties.Resources.error_32;
            this.pibErrorSymbol.Name = "pibErrorSymbol";
            this.pibErrorSymbol.TabStop = false;
            // 
            // lblMessage
            // 
            resources.ApplyResources(this.lblMessage, "lblMessage");
            this.tableLayoutPanel1.SetColumnSpan(this.lblMessage, 5);
            this.lblMessage.Name = "lblMessage";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.tableLayoutPanel1.SetColumnSpan(this.btnOK, 2);
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            // 
            // lblRequestLicense
            // 
            resources.ApplyResources(this.lblRequestLicense, "lblRequestLicense");
            this.tableLayoutPanel1.SetColumnSpan(this.lblRequestLicense, 2);
            this.lblRequestLicense.Name = "lblRequestLicense";
            this.lblRequestLicense.TabStop = true;
            // 
            // lblActiveLicense
            // 
            resources.ApplyResources(this.lblActiveLicense, "lblActiveLicense");
            this.tableLayoutPanel1.SetColumnSpan(this.lblActiveLicense, 2);
            this.lblActiveLicense.Name = "lblActiveLicense";
            this.lblActiveLicense.TabStop = true;
            // 
            // lblSettings
            // 
            resources.ApplyResources(this.lblSettings, "lblSettings");
            this.tableLayoutPanel1.SetColumnSpan(this.lblSettings, 2);
            this.lblSettings.Name = "lblSettings";
            this.lblSettings.TabStop = true;
            // 
            // frmMessage
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tableLayoutPanel1);
            this.Name = "frmMessage";
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pibErrorSymbol)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.PictureBox pibErrorSymbol;
        private System.Windows.Forms.Label lblMessage;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.LinkLabel lblRequestLicense;
        private System.Windows.Forms.LinkLabel lblActiveLicense;
        private System.Windows.Forms.LinkLabel lblSettings;
    }
}
