using System.Windows.Forms;

namespace Talratra.Testplan.Common.TestStep.UI
{
    partial class uctSurfacePreview
    {
        private System.ComponentModel.IContainer components;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        private void InitializeComponent()
        {
            tlpMain = new TableLayoutPanel();
            txtSymbol2 = new TextBox();
            txtRoughness1 = new TextBox();
            txtRoughness2 = new TextBox();
            txtProcess = new TextBox();
            txtSymbol1 = new TextBox();
            TextBox1 = new TextBox();
            txtMachineAllowance = new TextBox();
            txtRoughness3 = new TextBox();
            txtRoughness4 = new TextBox();
            tlpMain.SuspendLayout();
            SuspendLayout();
            // 
            // tlpMain
            // 
            tlpMain.BackColor = System.Drawing.Color.White;
            tlpMain.ColumnCount = 5;
            tlpMain.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
            tlpMain.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 90F));
            tlpMain.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 50F));
            tlpMain.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 200F));
            tlpMain.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
            tlpMain.Controls.Add(txtSymbol2, 2, 4);
            tlpMain.Controls.Add(txtRoughness1, 3, 3);
            tlpMain.Controls.Add(txtRoughness2, 3, 4);
            tlpMain.Controls.Add(txtProcess, 3, 1);
            tlpMain.Controls.Add(txtSymbol1, 2, 2);
            tlpMain.Controls.Add(TextBox1, 3, 2);
            tlpMain.Controls.Add(txtMachineAllowance, 1, 4);
            tlpMain.Controls.Add(txtRoughness3, 1, 1);
            tlpMain.Controls.Add(txtRoughness4, 1, 3);
            tlpMain.Dock = DockStyle.Fill;
            tlpMain.Location = new System.Drawing.Point(0, 0);
            tlpMain.Name = "tlpMain";
            tlpMain.RowCount = 6;
            tlpMain.RowStyles.Add(new RowStyle(SizeType.Percent, 50F));
            tlpMain.RowStyles.Add(new RowStyle(SizeType.Absolute, 28F));
            tlpMain.RowStyles.Add(new RowStyle(SizeType.Absolute, 2F));
            tlpMain.RowStyles.Add(new RowStyle(SizeType.Absolute, 26F));
            tlpMain.RowStyles.Add(new RowStyle(SizeType.Absolute, 28F));
            tlpMain.RowStyles.Add(new RowStyle(SizeType.Percent, 50F));
            tlpMain.Size = new System.Drawing.Size(374, 150);
            tlpMain.TabIndex = 1;
            // 
            // txtSymbol2
            // 
            txtSymbol2.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            txtSymbol2.BackColor = System.Drawing.Color.White;
            txtSymbol2.BorderStyle = BorderStyle.None;
            txtSymbol2.Font = new System.Drawing.Font("Y14.5M-2009", 20.25F, System.Drawing.FontStyle.Bold);
            txtSymbol2.Location = new System.Drawing.Point(107, 89);
            txtSymbol2.Margin = new Padding(0);
            txtSymbol2.Name = "txtSymbol2";
            txtSymbol2.Size = new System.Drawing.Size(50, 30);
            txtSymbol2.TabIndex = 33;
            // 
            // txtRoughness1
            // 
            txtRoughness1.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            txtRoughness1.BorderStyle = BorderStyle.None;
            txtRoughness1.Font = new System.Drawing.Font("Arial", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            txtRoughness1.Location = new System.Drawing.Point(158, 67);
            txtRoughness1.Margin = new Padding(1, 0, 0, 0);
            txtRoughness1.Name = "txtRoughness1";
            txtRoughness1.Size = new System.Drawing.Size(199, 22);
            txtRoughness1.TabIndex = 29;
            // 
            // txtRoughness2
            // 
            txtRoughness2.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            txtRoughness2.BackColor = System.Drawing.Color.White;
            txtRoughness2.BorderStyle = BorderStyle.None;
            txtRoughness2.Font = new System.Drawing.Font("Arial", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            txtRoughness2.Location = new System.Drawing.Point(157, 89);
            txtRoughness2.Margin = new Padding(0);
            txtRoughness2.Name = "txtRoughness2";
            txtRoughness2.Size = new System.Drawing.Size(200, 22);
            txtRoughness2.TabIndex = 30;
            // 
            // txtProcess
            // 
            txtProcess.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            txtProcess.BackColor = System.Drawing.Color.White;
            txtProcess.BorderStyle = BorderStyle.None;
            txtProcess.Font = new System.Drawing.Font("Arial", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            txtProcess.Location = new System.Drawing.Point(158, 39);
            txtProcess.Margin = new Padding(1, 0, 0, 0);
            txtProcess.Name = "txtProcess";
            txtProcess.Size = new System.Drawing.Size(199, 22);
            txtProcess.TabIndex = 28;
            // 
            // txtSymbol1
            // 
            txtSymbol1.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            txtSymbol1.BorderStyle = BorderStyle.None;
            txtSymbol1.Font = new System.Drawing.Font("Y14.5M-2009", 20.25F, System.Drawing.FontStyle.Bold);
            txtSymbol1.Location = new System.Drawing.Point(109, 61);
            txtSymbol1.Margin = new Padding(2, 0, 0, 0);
            txtSymbol1.Name = "txtSymbol1";
            tlpMain.SetRowSpan(txtSymbol1, 2);
            txtSymbol1.Size = new System.Drawing.Size(48, 30);
            txtSymbol1.TabIndex = 32;
            // 
            // TextBox1
            // 
            TextBox1.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            TextBox1.BorderStyle = BorderStyle.None;
            TextBox1.Font = new System.Drawing.Font("Y14.5M-2009", 20.25F, System.Drawing.FontStyle.Bold);
            TextBox1.Location = new System.Drawing.Point(157, 61);
            TextBox1.Margin = new Padding(0);
            TextBox1.Name = "TextBox1";
            TextBox1.Size = new System.Drawing.Size(200, 30);
            TextBox1.TabIndex = 34;
            // 
            // txtMachineAllowance
            // 
            txtMachineAllowance.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            txtMachineAllowance.BackColor = System.Drawing.Color.White;
            txtMachineAllowance.BorderStyle = BorderStyle.None;
            txtMachineAllowance.Font = new System.Drawing.Font("Arial", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            txtMachineAllowance.Location = new System.Drawing.Point(17, 89);
            txtMachineAllowance.Margin = new Padding(0);
            txtMachineAllowance.Name = "txtMachineAllowance";
            txtMachineAllowance.Size = new System.Drawing.Size(90, 22);
            txtMachineAllowance.TabIndex = 31;
            txtMachineAllowance.TextAlign = HorizontalAlignment.Right;
            // 
            // txtRoughness3
            // 
            txtRoughness3.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            txtRoughness3.BorderStyle = BorderStyle.None;
            txtRoughness3.Font = new System.Drawing.Font("Arial", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            txtRoughness3.Location = new System.Drawing.Point(18, 39);
            txtRoughness3.Margin = new Padding(1, 0, 0, 0);
            txtRoughness3.Name = "txtRoughness3";
            txtRoughness3.Size = new System.Drawing.Size(89, 22);
            txtRoughness3.TabIndex = 35;
            txtRoughness3.TextAlign = HorizontalAlignment.Right;
            // 
            // txtRoughness4
            // 
            txtRoughness4.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            txtRoughness4.BackColor = System.Drawing.Color.White;
            txtRoughness4.BorderStyle = BorderStyle.None;
            txtRoughness4.Font = new System.Drawing.Font("Arial", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            txtRoughness4.Location = new System.Drawing.Point(17, 63);
            txtRoughness4.Margin = new Padding(0);
            txtRoughness4.Name = "txtRoughness4";
            txtRoughness4.Size = new System.Drawing.Size(90, 22);
            txtRoughness4.TabIndex = 36;
            txtRoughness4.TextAlign = HorizontalAlignment.Right;
            // 
            // uctSurfacePreview
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(tlpMain);
            Name = "uctSurfacePreview";
            Size = new System.Drawing.Size(374, 150);
            tlpMain.ResumeLayout(false);
            tlpMain.PerformLayout();
            ResumeLayout(false);
        }
    }
}
