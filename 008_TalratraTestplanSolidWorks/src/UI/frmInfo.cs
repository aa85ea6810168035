/*
 * Shows product and version information for the add-in and, in local license mode, the license
 * details. It also lets the user choose a new license file or prepare a license request mail. The
 * constructor only builds the controls, and Init must be called afterwards. Init fills the version
 * label and then either fills or hides the license fields according to NativeLicenseSettings.Mode.
 * The request button reads the computer name and id back from the text boxes that Init filled. The
 * activate button writes the chosen file into the license settings and saves them.
 */
using DevExpress.XtraEditors;
using Norverio.Common;
using Talratra.Settings.Forms;
using System;
using System.Diagnostics;
using System.Reflection;
using System.Runtime.InteropServices;
using Ext = Talratra.Testplan.SolidWorks.Properties.Resources;

namespace Talratra.Testplan.SolidWorks.UI
{
    /// <summary>
    /// Keeps this form out of the assembly's COM type exposure.
    /// </summary>
    [ComVisible(false)]
    public class frmInfo : XtraFormExt
    {
        #region Fields (20) 

        private AddInApplication _addInApplication;
        private System.Windows.Forms.TableLayoutPanel tlpMain;
        private SimpleButton btnActivate;
        private SimpleButton btnRequestLicense;
        private SimpleButton btnOK;
        private System.Windows.Forms.TableLayoutPanel tlpDetails;
        private LabelControl lblProduct;
        private LabelControl lblCopyright;
        private LabelControl lblVersion;
        private LabelControl lblLicenseDataHeader;
        private LabelControl lblLicenseState;
        private LabelControl lblComputerName;
        private LabelControl lblComputerId;
        private LabelControl lblLicenseFile;
        private System.Windows.Forms.PictureBox pibInfo;
        private TextEdit txtLicenseState;
        private TextEdit txtComputerName;
        private TextEdit txtComputerId;
        private TextEdit txtLicenseFile;
        private System.ComponentModel.IContainer components = null;

        #endregion Fields 

        #region Constructors (1) 

        public frmInfo(AddInApplication addInApplication)
        {
            _addInApplication = addInApplication;
            // Unlike FormCopyToLayer, which receives its settings handler as an argument, this
            // form takes it from the add-in's settings.
            _formSettingsHandler = _addInApplication.SettingsHandler.FormSettings;
            WINDOWNAME = "FormInfo";

            base.InitializeComponent();
            InitializeComponent();

            // Set after InitializeComponent, because pibInfo is created there.
            this.pibInfo.Image = Ext.bn02_en;
        }

        #endregion Constructors 

        #region Methods (6) 

        public void Init()
        {
            // The resource text holds a {VERSION} placeholder, which is replaced with the
            // executing assembly's four-part version.
            this.lblVersion.Text = Ext.FormInfo_VersionString.Replace("{VERSION}", Assembly.GetExecutingAssembly().GetName().Version.ToString());

            switch (_addInApplication.SettingsHandler.NativeLicenseSettings.Mode)
            {
                case EnumLicenseMode.Local:
                    {
                        this.txtComputerId.Text = _addInApplication.LicenseManager.LicenseData.ComputerId;
                        this.txtComputerName.Text = Environment.MachineName;
                        this.txtLicenseFile.Text = _addInApplication.SettingsHandler.NativeLicenseSettings.LicenseFile;
                        // States not listed here leave the text box unchanged.
                        switch (_addInApplication.LicenseManager.LicenseData.State)
                        {
                            case EnumLicenseState.NoLicense:
                                this.txtLicenseState.Text = Ext.FormInfo_NoLicense;
                                break;
                            case EnumLicenseState.Valid:
                                this.txtLicenseState.Text = Ext.FormInfo_ValidLicense;
                                break;
                            case EnumLicenseState.Trial:
                                this.txtLicenseState.Text = Ext.FormInfo_TrialLicense;
                                break;
                            case EnumLicenseState.MaintenanceExpired:
                                this.txtLicenseState.Text = Ext.FormInfo_MaintenanceExpired;
                                break;
                        }

                        this.btnActivate.Visible = true;
                        // The request button is offered only while the license is not Valid, for
                        // example for Trial, NoLicense or MaintenanceExpired.
                        this.btnRequestLicense.Visible = _addInApplication.LicenseManager.LicenseData.State != EnumLicenseState.Valid;
                    }
                    break;
                default:
                    {
                        this.txtComputerId.Visible = false;
                        this.txtComputerName.Visible = false;
                        this.txtLicenseFile.Visible = false;
                        this.txtLicenseState.Visible = false;
                        this.lblComputerId.Visible = false;
                        this.lblComputerName.Visible = false;
                        this.lblLicenseFile.Visible = false;
                        this.lblLicenseState.Visible = false;
                        this.lblLicenseDataHeader.Visible = false;
                        this.btnActivate.Visible = false;
                        this.btnRequestLicense.Visible = false;
                    }
                    break;
            }
        }

        /// <summary>
        /// Only the path is stored and saved; the license is not reloaded and Init is not rerun, so
        /// the dialog keeps showing the old state and the user is told to restart.
        /// </summary>
        private void btnActivate_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.OpenFileDialog ofd = new System.Windows.Forms.OpenFileDialog();
            ofd.Filter = Ext.FormInfo_LicenseFileFilter;
            // CheckFileExists makes the dialog reject paths that don't exist.
            ofd.CheckFileExists = true;

            if (ofd.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                _addInApplication.SettingsHandler.NativeLicenseSettings.LicenseFile = ofd.FileName;
                _addInApplication.SettingsHandler.SaveLicenseSettings();
                XtraMessageBox.Show(Ext.Message_Info_Restart, Ext.Message_Title_Info, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
            }
        }


        private void btnRequestLicense_Click(object sender, EventArgs e)
        {
            // The values come from the text boxes, so this relies on Init having filled them in
            // local mode; the {n} placeholders are resolved differently for the mail and the
            // clipboard below.
            string body = Ext.FormInfo_CodeRequest_Body
                .Replace("{COMPUTERNAME}", this.txtComputerName.Text)
                .Replace("{COMPUTERID}", this.txtComputerId.Text);

            string subject = Ext.FormInfo_CodeRequest_Subject.Replace("{VERSION}", Assembly.GetExecutingAssembly().GetName().Version.ToString());

            // Builds a mailto URI whose subject and body are appended as query parameters.
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            sb.Append("mailto:info@vendor.example");
            sb.Append("?subject=").Append(subject);
            // In the mailto URI, each {n} becomes %0A, a URL-encoded line feed.
            sb.Append("&body=").Append(body.Replace("{n}", "%0A"));

            // Copied before the mail client is started and with real line breaks, so the request
            // text is still available if launching fails.
            System.Windows.Forms.Clipboard.SetText(body.Replace("{n}", Environment.NewLine));

            try
            {
                // Shell execution hands the mailto URI to the system's default mail handler; any
                // exception is shown with its message substituted for {MESSAGE}.
                ProcessStartInfo psi = new ProcessStartInfo(sb.ToString());
                psi.UseShellExecute = true;
                Process.Start(psi);
            }
            catch (Exception exc)
            {
                XtraMessageBox.Show(
                    Ext.Message_Error_SendLicenseRequest
                    .Replace("{n}", Environment.NewLine)
                    .Replace("{MESSAGE}", exc.Message),
                    Ext.Message_Title_Error, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Closes without setting DialogResult, since the form only displays information.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        { this.Close(); }


        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer-generated layout: the license text boxes are read-only, and the button click
        /// handlers are wired here rather than in the constructor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmInfo));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.pibInfo = new System.Windows.Forms.PictureBox();
            this.btnActivate = new DevExpress.XtraEditors.SimpleButton();
            this.btnRequestLicense = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.tlpDetails = new System.Windows.Forms.TableLayoutPanel();
            this.lblProduct = new DevExpress.XtraEditors.LabelControl();
            this.lblCopyright = new DevExpress.XtraEditors.LabelControl();
            this.lblVersion = new DevExpress.XtraEditors.LabelControl();
            this.lblLicenseDataHeader = new DevExpress.XtraEditors.LabelControl();
            this.lblLicenseState = new DevExpress.XtraEditors.LabelControl();
            this.lblComputerName = new DevExpress.XtraEditors.LabelControl();
            this.lblComputerId = new DevExpress.XtraEditors.LabelControl();
            this.lblLicenseFile = new DevExpress.XtraEditors.LabelControl();
            this.txtLicenseState = new DevExpress.XtraEditors.TextEdit();
            this.txtComputerName = new DevExpress.XtraEditors.TextEdit();
            this.txtComputerId = new DevExpress.XtraEditors.TextEdit();
            this.txtLicenseFile = new DevExpress.XtraEditors.TextEdit();
            this.tlpMain.SuspendLayout();
            this.tlpDetails.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtLicenseState.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtComputerName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtComputerId.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLicenseFile.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pibInfo)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.btnActivate, 1, 4);
            this.tlpMain.Controls.Add(this.btnRequestLicense, 2, 4);
            this.tlpMain.Controls.Add(this.btnOK, 3, 4);
            this.tlpMain.Controls.Add(this.tlpDetails, 1, 2);
            this.tlpMain.Controls.Add(this.pibInfo, 1, 1);
            this.tlpMain.Name = "tlpMain";
            // 
            // pibInfo
            // 
            this.tlpMain.SetColumnSpan(this.pibInfo, 3);
            resources.ApplyResources(this.pibInfo, "pibInfo");
            this.pibInfo.Name = "pibInfo";
            this.pibInfo.TabStop = false;
            // 
            // btnActivate
            // 
            resources.ApplyResources(this.btnActivate, "btnActivate");
            this.btnActivate.Name = "btnActivate";
            this.btnActivate.Click += new System.EventHandler(this.btnActivate_Click);
            // 
            // btnRequestLicense
            // 
            resources.ApplyResources(this.btnRequestLicense, "btnRequestLicense");
            this.btnRequestLicense.Name = "btnRequestLicense";
            this.btnRequestLicense.Click += new System.EventHandler(this.btnRequestLicense_Click);
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // tlpDetails
            // 
            resources.ApplyResources(this.tlpDetails, "tlpDetails");
            this.tlpMain.SetColumnSpan(this.tlpDetails, 3);
            this.tlpDetails.Controls.Add(this.lblProduct, 0, 1);
            this.tlpDetails.Controls.Add(this.lblCopyright, 0, 2);
            this.tlpDetails.Controls.Add(this.lblVersion, 0, 3);
            this.tlpDetails.Controls.Add(this.lblLicenseDataHeader, 1, 1);
            this.tlpDetails.Controls.Add(this.lblLicenseState, 1, 2);
            this.tlpDetails.Controls.Add(this.lblComputerName, 1, 3);
            this.tlpDetails.Controls.Add(this.lblComputerId, 1, 4);
            this.tlpDetails.Controls.Add(this.lblLicenseFile, 1, 5);
            this.tlpDetails.Controls.Add(this.txtLicenseState, 2, 2);
            this.tlpDetails.Controls.Add(this.txtComputerName, 2, 3);
            this.tlpDetails.Controls.Add(this.txtComputerId, 2, 4);
            this.tlpDetails.Controls.Add(this.txtLicenseFile, 2, 5);
            this.tlpDetails.Name = "tlpDetails";
            // 
            // lblProduct
            // 
            resources.ApplyResources(this.lblProduct, "lblProduct");
            this.lblProduct.Name = "lblProduct";
            // 
            // lblCopyright
            // 
            resources.ApplyResources(this.lblCopyright, "lblCopyright");
            this.lblCopyright.Name = "lblCopyright";
            // 
            // lblVersion
            // 
            resources.ApplyResources(this.lblVersion, "lblVersion");
            this.lblVersion.Name = "lblVersion";
            // 
            // lblLicenseDataHeader
            // 
            resources.ApplyResources(this.lblLicenseDataHeader, "lblLicenseDataHeader");
            this.lblLicenseDataHeader.Name = "lblLicenseDataHeader";
            // 
            // lblLicenseState
            // 
            resources.ApplyResources(this.lblLicenseState, "lblLicenseState");
            this.lblLicenseState.Name = "lblLicenseState";
            // 
            // lblComputerName
            // 
            resources.ApplyResources(this.lblComputerName, "lblComputerName");
            this.lblComputerName.Name = "lblComputerName";
            // 
            // lblComputerId
            // 
            resources.ApplyResources(this.lblComputerId, "lblComputerId");
            this.lblComputerId.Name = "lblComputerId";
            // 
            // lblLicenseFile
            // 
            resources.ApplyResources(this.lblLicenseFile, "lblLicenseFile");
            this.lblLicenseFile.Name = "lblLicenseFile";
            // 
            // txtLicenseState
            // 
            resources.ApplyResources(this.txtLicenseState, "txtLicenseState");
            this.txtLicenseState.Name = "txtLicenseState";
            this.txtLicenseState.Properties.ReadOnly = true;
            // 
            // txtComputerName
            // 
            resources.ApplyResources(this.txtComputerName, "txtComputerName");
            this.txtComputerName.Name = "txtComputerName";
            this.txtComputerName.Properties.ReadOnly = true;
            // 
            // txtComputerId
            // 
            resources.ApplyResources(this.txtComputerId, "txtComputerId");
            this.txtComputerId.Name = "txtComputerId";
            this.txtComputerId.Properties.ReadOnly = true;
            // 
            // txtLicenseFile
            // 
            resources.ApplyResources(this.txtLicenseFile, "txtLicenseFile");
            this.txtLicenseFile.Name = "txtLicenseFile";
            this.txtLicenseFile.Properties.ReadOnly = true;
            // 
            // frmInfo
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.IconOptions.Image = global::Talratra.Testplan.SolidWorks.Properties.Resources.logo_16;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmInfo";
            this.tlpMain.ResumeLayout(false);
            this.tlpDetails.ResumeLayout(false);
            this.tlpDetails.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtLicenseState.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtComputerName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtComputerId.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLicenseFile.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pibInfo)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion Methods 
    }
}
