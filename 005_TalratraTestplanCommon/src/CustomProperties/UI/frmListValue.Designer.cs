namespace Talratra.Testplan.Common.CustomProperties.UI
  {
  partial class frmListValue
    {
    private System.ComponentModel.IContainer components;
    internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
    internal DevExpress.XtraEditors.LabelControl lblDisplayText;
    internal DevExpress.XtraEditors.TextEdit txtDisplayText;
    internal DevExpress.XtraEditors.SimpleButton btnCancel;
    internal DevExpress.XtraEditors.SimpleButton btnOk;


    protected override void Dispose(bool disposing)
      {
      if (disposing && components != null)
        {
        components.Dispose();
        }
      base.Dispose(disposing);
      }


    private void InitializeComponent()
      {
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmListValue));
      this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
      this.lblDisplayText = new DevExpress.XtraEditors.LabelControl();
      this.txtDisplayText = new DevExpress.XtraEditors.TextEdit();
      this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
      this.btnOk = new DevExpress.XtraEditors.SimpleButton();
      this.TableLayoutPanel1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.txtDisplayText.Properties)).BeginInit();
      this.SuspendLayout();
      // 
      // TableLayoutPanel1
      // 
      resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
      this.TableLayoutPanel1.Controls.Add(this.lblDisplayText, 1, 1);
      this.TableLayoutPanel1.Controls.Add(this.txtDisplayText, 1, 2);
      this.TableLayoutPanel1.Controls.Add(this.btnCancel, 2, 4);
      this.TableLayoutPanel1.Controls.Add(this.btnOk, 1, 4);
      this.TableLayoutPanel1.Name = "TableLayoutPanel1";
      // 
      // lblDisplayText
      // 
      resources.ApplyResources(this.lblDisplayText, "lblDisplayText");
      this.lblDisplayText.Name = "lblDisplayText";
      // 
      // txtDisplayText
      // 
      this.TableLayoutPanel1.SetColumnSpan(this.txtDisplayText, 2);
      resources.ApplyResources(this.txtDisplayText, "txtDisplayText");
      this.txtDisplayText.Name = "txtDisplayText";
      // 
      // btnCancel
      // 
      this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
      resources.ApplyResources(this.btnCancel, "btnCancel");
      this.btnCancel.Name = "btnCancel";
      // 
      // btnOk
      // 
      resources.ApplyResources(this.btnOk, "btnOk");
      this.btnOk.Name = "btnOk";
      // 
      // frmListValue
      // 
      resources.ApplyResources(this, "$this");
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add(this.TableLayoutPanel1);
      this.MaximizeBox = false;
      this.MinimizeBox = false;
      this.Name = "frmListValue";
      this.TableLayoutPanel1.ResumeLayout(false);
      this.TableLayoutPanel1.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.txtDisplayText.Properties)).EndInit();
      this.ResumeLayout(false);
      }
    }
  }
