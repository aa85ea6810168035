using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace Talratra.Testplan.Common.TestStep.UI;

public partial class uctCheckNumeric : System.Windows.Forms.UserControl
{

    //UserControl überschreibt den Löschvorgang zum Bereinigen der Komponentenliste.
    [System.Diagnostics.DebuggerNonUserCode()]
    protected override void Dispose(bool disposing)
    {
        if (disposing && components != null)
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    //Wird vom Windows Form-Designer benötigt.
    private System.ComponentModel.IContainer components;
    internal CheckEdit chkActive;
    internal TableLayoutPanel TableLayoutPanel1;
    //Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    //Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    //Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    [System.Diagnostics.DebuggerStepThrough()]
    private void InitializeComponent()
    {
            this.chkActive = new CheckEdit();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.numControl = new SpinEdit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActive.Properties)).BeginInit();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numControl.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // chkActive
            // 
            this.chkActive.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.chkActive.Location = new System.Drawing.Point(3, 3);
            this.chkActive.Name = "chkActive";
            this.chkActive.Size = new System.Drawing.Size(16, 20);
            this.chkActive.TabIndex = 0;
            // 
            // TableLayoutPanel1
            // 
            this.TableLayoutPanel1.ColumnCount = 2;
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 22F));
            this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel1.Controls.Add(this.chkActive, 0, 0);
            this.TableLayoutPanel1.Controls.Add(this.numControl, 1, 0);
            this.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.TableLayoutPanel1.Margin = new System.Windows.Forms.Padding(0);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            this.TableLayoutPanel1.RowCount = 1;
            this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.TableLayoutPanel1.Size = new System.Drawing.Size(150, 26);
            this.TableLayoutPanel1.TabIndex = 1;
            // 
            // numControl
            // 
            this.numControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.numControl.EditValue = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numControl.Location = new System.Drawing.Point(25, 3);
            this.numControl.Name = "numControl";
            this.numControl.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
            this.numControl.Properties.IsFloatValue = false;
            this.numControl.Properties.Mask.EditMask = "N00";
            this.numControl.Properties.MaxValue = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numControl.Properties.MinValue = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numControl.Properties.ReadOnly = true;
            this.numControl.Size = new System.Drawing.Size(122, 20);
            this.numControl.TabIndex = 1;
            // 
            // uctCheckNumeric
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TableLayoutPanel1);
            this.Name = "uctCheckNumeric";
            this.Size = new System.Drawing.Size(150, 26);
            ((System.ComponentModel.ISupportInitialize)(this.chkActive.Properties)).EndInit();
            this.TableLayoutPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.numControl.Properties)).EndInit();
            this.ResumeLayout(false);

    }
    private SpinEdit numControl;
}
