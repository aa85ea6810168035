using DevExpress.XtraEditors;
using Talratra.Testplan.Common.Forms.Settings;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Options.UI
{
    public partial class frmOptions
    {
        private System.ComponentModel.IContainer components;
        internal SplitContainerControl spcMain;
        internal ListBoxControl tvNavigation;
        internal TableLayoutPanel tlpMain;
        internal SimpleButton btnClose;
        internal SimpleButton btnUnlock;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();

            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmOptions));
            this.spcMain = new DevExpress.XtraEditors.SplitContainerControl();
            this.tvNavigation = new DevExpress.XtraEditors.ListBoxControl();
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.btnClose = new DevExpress.XtraEditors.SimpleButton();
            this.btnUnlock = new DevExpress.XtraEditors.SimpleButton();
            ((System.ComponentModel.ISupportInitialize)(this.spcMain)).BeginInit();
            this.spcMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.tvNavigation)).BeginInit();
            this.tlpMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // spcMain
            // 
            resources.ApplyResources(this.spcMain, "spcMain");
            this.tlpMain.SetColumnSpan(this.spcMain, 3);
            this.spcMain.Name = "spcMain";
            // 
            // spcMain.Panel1
            // 
            resources.ApplyResources(this.spcMain.Panel1, "spcMain.Panel1");
            this.spcMain.Panel1.Controls.Add(this.tvNavigation);
            // 
            // spcMain.Panel2
            // 
            resources.ApplyResources(this.spcMain.Panel2, "spcMain.Panel2");
            this.spcMain.SplitterPosition = 201;
            // 
            // tvNavigation
            // 
            resources.ApplyResources(this.tvNavigation, "tvNavigation");
            this.tvNavigation.Name = "tvNavigation";
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.btnClose, 3, 3);
            this.tlpMain.Controls.Add(this.spcMain, 1, 1);
            this.tlpMain.Controls.Add(this.btnUnlock, 1, 3);
            this.tlpMain.Name = "tlpMain";
            // 
            // btnClose
            // 
            resources.ApplyResources(this.btnClose, "btnClose");
            this.btnClose.Name = "btnClose";
            // 
            // btnUnlock
            // 
            resources.ApplyResources(this.btnUnlock, "btnUnlock");
            this.btnUnlock.Name = "btnUnlock";
            // 
            // frmOptions
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "frmOptions";
            ((System.ComponentModel.ISupportInitialize)(this.spcMain)).EndInit();
            this.spcMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.tvNavigation)).EndInit();
            this.tlpMain.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
