namespace Talratra.Testplan.Common.TestStep.UI
{
  partial class uctText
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
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctText));
      this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
      this.lblNominalValue = new DevExpress.XtraEditors.LabelControl();
      this.txtText = new DevExpress.XtraEditors.MemoEdit();
      this.picErrorNotifier = new System.Windows.Forms.PictureBox();
      this.tlpMain.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.txtText.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.picErrorNotifier)).BeginInit();
      this.SuspendLayout();
      // 
      // tlpMain
      // 
      resources.ApplyResources(this.tlpMain, "tlpMain");
      this.tlpMain.Controls.Add(this.lblNominalValue, 0, 0);
      this.tlpMain.Controls.Add(this.txtText, 0, 1);
      this.tlpMain.Name = "tlpMain";
      // 
      // lblNominalValue
      // 
      this.lblNominalValue.Appearance.Options.UseTextOptions = true;
      this.lblNominalValue.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom;
      this.tlpMain.SetColumnSpan(this.lblNominalValue, 2);
      resources.ApplyResources(this.lblNominalValue, "lblNominalValue");
      this.lblNominalValue.Name = "lblNominalValue";
      // 
      // txtText
      // 
      this.tlpMain.SetColumnSpan(this.txtText, 2);
      resources.ApplyResources(this.txtText, "txtText");
      this.txtText.Name = "txtText";
      this.tlpMain.SetRowSpan(this.txtText, 5);
      // 
      // picErrorNotifier
      // 
      this.picErrorNotifier.BackColor = System.Drawing.Color.White;
      this.picErrorNotifier.Image = global::Talratra.Testplan.Common.Properties.Resources.exclamation_circle;
      resources.ApplyResources(this.picErrorNotifier, "picErrorNotifier");
      this.picErrorNotifier.Name = "picErrorNotifier";
      this.picErrorNotifier.TabStop = false;
      // 
      // uctText
      // 
      resources.ApplyResources(this, "$this");
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add(this.picErrorNotifier);
      this.Controls.Add(this.tlpMain);
      this.Name = "uctText";
      this.tlpMain.ResumeLayout(false);
      this.tlpMain.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.txtText.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.picErrorNotifier)).EndInit();
      this.ResumeLayout(false);
    }

    #endregion

    internal System.Windows.Forms.TableLayoutPanel tlpMain;
    internal DevExpress.XtraEditors.LabelControl lblNominalValue;
    internal DevExpress.XtraEditors.MemoEdit txtText;
    internal System.Windows.Forms.PictureBox picErrorNotifier;
  }
}
