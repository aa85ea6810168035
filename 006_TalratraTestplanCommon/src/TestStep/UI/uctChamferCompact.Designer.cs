using DevExpress.XtraEditors;

namespace Talratra.Testplan.Common.TestStep.UI;

public partial class uctChamferCompact : System.Windows.Forms.UserControl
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
    internal System.Windows.Forms.TableLayoutPanel tlpMain;
    internal DevExpress.XtraEditors.LabelControl lblDistance;
    internal DevExpress.XtraEditors.LabelControl lblAngle;
    internal uctValueCompact valueDistance;
    internal uctValueCompact valueAngle;
    //Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    //Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    //Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    [System.Diagnostics.DebuggerStepThrough()]
    private void InitializeComponent()
    {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctChamferCompact));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.lblDistance = new DevExpress.XtraEditors.LabelControl();
            this.lblAngle = new DevExpress.XtraEditors.LabelControl();
            this.valueDistance = new Talratra.Testplan.Common.TestStep.UI.uctValueCompact();
            this.valueAngle = new Talratra.Testplan.Common.TestStep.UI.uctValueCompact();
            this.tlpMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.lblDistance, 0, 0);
            this.tlpMain.Controls.Add(this.lblAngle, 0, 2);
            this.tlpMain.Controls.Add(this.valueDistance, 0, 1);
            this.tlpMain.Controls.Add(this.valueAngle, 0, 3);
            this.tlpMain.Name = "tlpMain";
            // 
            // lblDistance
            // 
            this.lblDistance.Appearance.Options.UseTextOptions = true;
            this.lblDistance.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center;
            this.tlpMain.SetColumnSpan(this.lblDistance, 2);
            resources.ApplyResources(this.lblDistance, "lblDistance");
            this.lblDistance.Name = "lblDistance";
            // 
            // lblAngle
            // 
            this.lblAngle.Appearance.Options.UseTextOptions = true;
            this.lblAngle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center;
            this.tlpMain.SetColumnSpan(this.lblAngle, 2);
            resources.ApplyResources(this.lblAngle, "lblAngle");
            this.lblAngle.Name = "lblAngle";
            // 
            // valueDistance
            // 
            this.tlpMain.SetColumnSpan(this.valueDistance, 2);
            resources.ApplyResources(this.valueDistance, "valueDistance");
            this.valueDistance.Name = "valueDistance";
            // 
            // valueAngle
            // 
            this.tlpMain.SetColumnSpan(this.valueAngle, 2);
            resources.ApplyResources(this.valueAngle, "valueAngle");
            this.valueAngle.Name = "valueAngle";
            // 
            // uctChamferCompact
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.Name = "uctChamferCompact";
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            this.ResumeLayout(false);

    }
}
