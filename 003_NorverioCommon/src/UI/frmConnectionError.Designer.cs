using System.Windows.Forms;

namespace Norverio.Common.UI
{
    partial class frmConnectionError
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmConnectionError));
            tableLayoutPanel1 = new TableLayoutPanel();
            btnRetry = new Button();
            btnCancel = new Button();
            pibErrorSymbol = new PictureBox();
            lblErrorMessage = new Label();
            grpSettings = new GroupBox();
            tableLayoutPanel2 = new TableLayoutPanel();
            lblServerName = new Label();
            lblPort = new Label();
            lblTimeOut = new Label();
            txtServerName = new TextBox();
            numPort = new NumericUpDown();
            numTimeOut = new NumericUpDown();
            tableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)pibErrorSymbol).BeginInit();
            grpSettings.SuspendLayout();
            tableLayoutPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)numPort).BeginInit();
            ((System.ComponentModel.ISupportInitialize)numTimeOut).BeginInit();
            SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            resources.ApplyResources(tableLayoutPanel1, "tableLayoutPanel1");
            tableLayoutPanel1.Controls.Add(btnRetry, 3, 4);
            tableLayoutPanel1.Controls.Add(btnCancel, 4, 4);
            tableLayoutPanel1.Controls.Add(pibErrorSymbol, 1, 1);
            tableLayoutPanel1.Controls.Add(lblErrorMessage, 2, 1);
            tableLayoutPanel1.Controls.Add(grpSettings, 2, 2);
            tableLayoutPanel1.Name = "tableLayoutPanel1";
            // 
            // btnRetry
            // 
            resources.ApplyResources(btnRetry, "btnRetry");
            btnRetry.Name = "btnRetry";
            btnRetry.UseVisualStyleBackColor = true;
            // 
            // btnCancel
            // 
            resources.ApplyResources(btnCancel, "btnCancel");
            btnCancel.Name = "btnCancel";
            btnCancel.UseVisualStyleBackColor = true;
            // 
            // pibErrorSymbol
            // 
            resources.ApplyResources(pibErrorSymbol, "pibErrorSymbol");
            pibErrorSymbol.Image = Properties.Resources.error_32;
            pibErrorSymbol.Name = "pibErrorSymbol";
            pibErrorSymbol.TabStop = false;
            // 
            // lblErrorMessage
            // 
            resources.ApplyResources(lblErrorMessage, "lblErrorMessage");
            tableLayoutPanel1.SetColumnSpan(lblErrorMessage, 3);
            lblErrorMessage.Name = "lblErrorMessage";
            // 
            // grpSettings
            // 
            tableLayoutPanel1.SetColumnSpan(grpSettings, 3);
            grpSettings.Controls.Add(tableLayoutPanel2);
            resources.ApplyResources(grpSettings, "grpSettings");
            grpSettings.Name = "grpSettings";
            grpSettings.TabStop = false;
            // 
            // tableLayoutPanel2
            // 
            resources.ApplyResources(tableLayoutPanel2, "tableLayoutPanel2");
            tableLayoutPanel2.Controls.Add(lblServerName, 1, 1);
            tableLayoutPanel2.Controls.Add(lblPort, 1, 2);
            tableLayoutPanel2.Controls.Add(lblTimeOut, 1, 3);
            tableLayoutPanel2.Controls.Add(txtServerName, 2, 1);
            tableLayoutPanel2.Controls.Add(numPort, 2, 2);
            tableLayoutPanel2.Controls.Add(numTimeOut, 2, 3);
            tableLayoutPanel2.Name = "tableLayoutPanel2";
            // 
            // lblServerName
            // 
            resources.ApplyResources(lblServerName, "lblServerName");
            lblServerName.Name = "lblServerName";
            // 
            // lblPort
            // 
            resources.ApplyResources(lblPort, "lblPort");
            lblPort.Name = "lblPort";
            // 
            // lblTimeOut
            // 
            resources.ApplyResources(lblTimeOut, "lblTimeOut");
            lblTimeOut.Name = "lblTimeOut";
            // 
            // txtServerName
            // 
            resources.ApplyResources(txtServerName, "txtServerName");
            txtServerName.Name = "txtServerName";
            // 
            // numPort
            // 
            resources.ApplyResources(numPort, "numPort");
            numPort.Maximum = new decimal(new int[] { 100000, 0, 0, 0 });
            numPort.Name = "numPort";
            // 
            // numTimeOut
            // 
            resources.ApplyResources(numTimeOut, "numTimeOut");
            numTimeOut.Maximum = new decimal(new int[] { 1000, 0, 0, 0 });
            numTimeOut.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            numTimeOut.Name = "numTimeOut";
            numTimeOut.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // frmConnectionError
            // 
            resources.ApplyResources(this, "$this");
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(tableLayoutPanel1);
            Name = "frmConnectionError";
            tableLayoutPanel1.ResumeLayout(false);
            tableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)pibErrorSymbol).EndInit();
            grpSettings.ResumeLayout(false);
            tableLayoutPanel2.ResumeLayout(false);
            tableLayoutPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)numPort).EndInit();
            ((System.ComponentModel.ISupportInitialize)numTimeOut).EndInit();
            ResumeLayout(false);
        }

        #endregion

        private TableLayoutPanel tableLayoutPanel1;
        private Button btnRetry;
        private Button btnCancel;
        private PictureBox pibErrorSymbol;
        private Label lblErrorMessage;
        private GroupBox grpSettings;
        private TableLayoutPanel tableLayoutPanel2;
        private Label lblServerName;
        private Label lblPort;
        private Label lblTimeOut;
        private TextBox txtServerName;
        private NumericUpDown numPort;
        private NumericUpDown numTimeOut;
    }
}
