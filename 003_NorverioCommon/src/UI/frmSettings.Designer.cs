using System.Windows.Forms;

namespace Norverio.Common.UI
{
    partial class frmSettings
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
            tableLayoutPanel1 = new TableLayoutPanel();
            lblMode = new Label();
            cboMode = new ComboBox();
            lblServerName = new Label();
            txtServerName = new TextBox();
            lblPort = new Label();
            numPort = new NumericUpDown();
            lblTimeOut = new Label();
            numTimeOut = new NumericUpDown();
            lblCustomerNumber = new Label();
            txtCustomerNumber = new TextBox();
            flowLayoutPanel1 = new FlowLayoutPanel();
            btnCancel = new Button();
            btnOK = new Button();
            tableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)numPort).BeginInit();
            ((System.ComponentModel.ISupportInitialize)numTimeOut).BeginInit();
            flowLayoutPanel1.SuspendLayout();
            SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            tableLayoutPanel1.AutoSize = true;
            tableLayoutPanel1.ColumnCount = 2;
            tableLayoutPanel1.Controls.Add(lblMode, 0, 0);
            tableLayoutPanel1.Controls.Add(cboMode, 1, 0);
            tableLayoutPanel1.Controls.Add(lblServerName, 0, 1);
            tableLayoutPanel1.Controls.Add(txtServerName, 1, 1);
            tableLayoutPanel1.Controls.Add(lblPort, 0, 2);
            tableLayoutPanel1.Controls.Add(numPort, 1, 2);
            tableLayoutPanel1.Controls.Add(lblTimeOut, 0, 3);
            tableLayoutPanel1.Controls.Add(numTimeOut, 1, 3);
            tableLayoutPanel1.Controls.Add(lblCustomerNumber, 0, 4);
            tableLayoutPanel1.Controls.Add(txtCustomerNumber, 1, 4);
            tableLayoutPanel1.Controls.Add(flowLayoutPanel1, 0, 5);
            tableLayoutPanel1.Dock = DockStyle.Fill;
            tableLayoutPanel1.Name = "tableLayoutPanel1";
            tableLayoutPanel1.Padding = new Padding(8);
            tableLayoutPanel1.RowCount = 6;
            tableLayoutPanel1.SetColumnSpan(flowLayoutPanel1, 2);
            // 
            // labels
            // 
            lblMode.AutoSize = true;
            lblMode.Name = "lblMode";
            lblMode.Text = "Mode";
            lblServerName.AutoSize = true;
            lblServerName.Name = "lblServerName";
            lblServerName.Text = "Server";
            lblPort.AutoSize = true;
            lblPort.Name = "lblPort";
            lblPort.Text = "Port";
            lblTimeOut.AutoSize = true;
            lblTimeOut.Name = "lblTimeOut";
            lblTimeOut.Text = "Timeout (s)";
            lblCustomerNumber.AutoSize = true;
            lblCustomerNumber.Name = "lblCustomerNumber";
            lblCustomerNumber.Text = "Customer number";
            // 
            // cboMode
            // 
            cboMode.DropDownStyle = ComboBoxStyle.DropDownList;
            cboMode.Name = "cboMode";
            cboMode.Size = new System.Drawing.Size(200, 21);
            // 
            // txtServerName
            // 
            txtServerName.Name = "txtServerName";
            txtServerName.Size = new System.Drawing.Size(200, 20);
            // 
            // numPort
            // 
            numPort.Maximum = new decimal(new int[] { 65535, 0, 0, 0 });
            numPort.Name = "numPort";
            // 
            // numTimeOut
            // 
            numTimeOut.Maximum = new decimal(new int[] { 1000, 0, 0, 0 });
            numTimeOut.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            numTimeOut.Name = "numTimeOut";
            numTimeOut.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // txtCustomerNumber
            // 
            txtCustomerNumber.Name = "txtCustomerNumber";
            txtCustomerNumber.Size = new System.Drawing.Size(200, 20);
            // 
            // flowLayoutPanel1
            // 
            flowLayoutPanel1.AutoSize = true;
            flowLayoutPanel1.Controls.Add(btnCancel);
            flowLayoutPanel1.Controls.Add(btnOK);
            flowLayoutPanel1.Dock = DockStyle.Fill;
            flowLayoutPanel1.FlowDirection = FlowDirection.RightToLeft;
            flowLayoutPanel1.Name = "flowLayoutPanel1";
            // 
            // btnCancel
            // 
            btnCancel.DialogResult = DialogResult.Cancel;
            btnCancel.Name = "btnCancel";
            btnCancel.Text = "Cancel";
            btnCancel.UseVisualStyleBackColor = true;
            // 
            // btnOK
            // 
            btnOK.DialogResult = DialogResult.OK;
            btnOK.Name = "btnOK";
            btnOK.Text = "OK";
            btnOK.UseVisualStyleBackColor = true;
            // 
            // frmSettings
            // 
            AcceptButton = btnOK;
            AutoScaleMode = AutoScaleMode.Font;
            AutoSize = true;
            AutoSizeMode = AutoSizeMode.GrowAndShrink;
            CancelButton = btnCancel;
            ClientSize = new System.Drawing.Size(340, 200);
            Controls.Add(tableLayoutPanel1);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "frmSettings";
            StartPosition = FormStartPosition.CenterParent;
            tableLayoutPanel1.ResumeLayout(false);
            tableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)numPort).EndInit();
            ((System.ComponentModel.ISupportInitialize)numTimeOut).EndInit();
            flowLayoutPanel1.ResumeLayout(false);
            ResumeLayout(false);
            PerformLayout();
        }

        #endregion

        private TableLayoutPanel tableLayoutPanel1;
        private Label lblMode;
        private ComboBox cboMode;
        private Label lblServerName;
        private TextBox txtServerName;
        private Label lblPort;
        private NumericUpDown numPort;
        private Label lblTimeOut;
        private NumericUpDown numTimeOut;
        private Label lblCustomerNumber;
        private TextBox txtCustomerNumber;
        private FlowLayoutPanel flowLayoutPanel1;
        private Button btnCancel;
        private Button btnOK;
    }
}
