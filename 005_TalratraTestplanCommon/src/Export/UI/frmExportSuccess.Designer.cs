using DevExpress.XtraEditors;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Export.UI
{
    public class frmExportSuccess : Talratra.Settings.Forms.XtraFormExt
    {

        // Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components is object)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        // Wird vom Windows Form-Designer benötigt.
        private System.ComponentModel.IContainer components;

        // Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
        // Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        // Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmExportSuccess));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.lblMessage = new DevExpress.XtraEditors.LabelControl();
            this.pibState = new System.Windows.Forms.PictureBox();
            this.lblTestplanFile = new DevExpress.XtraEditors.LabelControl();
            this.txtTestplanFile = new DevExpress.XtraEditors.TextEdit();
            this.lblPDFFile = new DevExpress.XtraEditors.LabelControl();
            this.txtPDFFile = new DevExpress.XtraEditors.TextEdit();
            this.btnOpenTestplanFile = new DevExpress.XtraEditors.SimpleButton();
            this.btnOpenTestplanFolder = new DevExpress.XtraEditors.SimpleButton();
            this.btnOpenPDFFile = new DevExpress.XtraEditors.SimpleButton();
            this.btnOpenPDFFolder = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.pibState).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTestplanFile.Properties).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtPDFFile.Properties).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.lblMessage, 2, 1);
            this.tlpMain.Controls.Add(this.pibState, 1, 1);
            this.tlpMain.Controls.Add(this.lblTestplanFile, 1, 4);
            this.tlpMain.Controls.Add(this.txtTestplanFile, 1, 5);
            this.tlpMain.Controls.Add(this.lblPDFFile, 1, 6);
            this.tlpMain.Controls.Add(this.txtPDFFile, 1, 7);
            this.tlpMain.Controls.Add(this.btnOpenTestplanFile, 4, 5);
            this.tlpMain.Controls.Add(this.btnOpenTestplanFolder, 5, 5);
            this.tlpMain.Controls.Add(this.btnOpenPDFFile, 4, 7);
            this.tlpMain.Controls.Add(this.btnOpenPDFFolder, 5, 7);
            this.tlpMain.Controls.Add(this.btnOK, 3, 9);
            this.tlpMain.Name = "tlpMain";
            // 
            // lblMessage
            // 
            this.tlpMain.SetColumnSpan(this.lblMessage, 4);
            resources.ApplyResources(this.lblMessage, "lblMessage");
            this.lblMessage.Name = "lblMessage";
            this.tlpMain.SetRowSpan(this.lblMessage, 2);
            // 
            // pibState
            // 
            resources.ApplyResources(this.pibState, "pibState");
            this.pibState.Image = Properties.Resources.info_32;
            this.pibState.Name = "pibState";
            this.tlpMain.SetRowSpan(this.pibState, 2);
            this.pibState.TabStop = false;
            // 
            // lblTestplanFile
            // 
            this.tlpMain.SetColumnSpan(this.lblTestplanFile, 5);
            resources.ApplyResources(this.lblTestplanFile, "lblTestplanFile");
            this.lblTestplanFile.Name = "lblTestplanFile";
            // 
            // txtTestplanFile
            // 
            resources.ApplyResources(this.txtTestplanFile, "txtTestplanFile");
            this.tlpMain.SetColumnSpan(this.txtTestplanFile, 3);
            this.txtTestplanFile.Name = "txtTestplanFile";
            this.txtTestplanFile.Properties.ReadOnly = true;
            // 
            // lblPDFFile
            // 
            this.tlpMain.SetColumnSpan(this.lblPDFFile, 5);
            resources.ApplyResources(this.lblPDFFile, "lblPDFFile");
            this.lblPDFFile.Name = "lblPDFFile";
            // 
            // txtPDFFile
            // 
            this.tlpMain.SetColumnSpan(this.txtPDFFile, 3);
            resources.ApplyResources(this.txtPDFFile, "txtPDFFile");
            this.txtPDFFile.Name = "txtPDFFile";
            this.txtPDFFile.Properties.ReadOnly = true;
            // 
            // btnOpenTestplanFile
            // 
            resources.ApplyResources(this.btnOpenTestplanFile, "btnOpenTestplanFile");
            this.btnOpenTestplanFile.ImageOptions.Image = Properties.Resources.fileopen_16;
            this.btnOpenTestplanFile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnOpenTestplanFile.Name = "btnOpenTestplanFile";
            // 
            // btnOpenTestplanFolder
            // 
            resources.ApplyResources(this.btnOpenTestplanFolder, "btnOpenTestplanFolder");
            this.btnOpenTestplanFolder.ImageOptions.Image = Properties.Resources.folderopen_16;
            this.btnOpenTestplanFolder.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnOpenTestplanFolder.Name = "btnOpenTestplanFolder";
            // 
            // btnOpenPDFFile
            // 
            resources.ApplyResources(this.btnOpenPDFFile, "btnOpenPDFFile");
            this.btnOpenPDFFile.ImageOptions.Image = Properties.Resources.fileopen_16;
            this.btnOpenPDFFile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnOpenPDFFile.Name = "btnOpenPDFFile";
            // 
            // btnOpenPDFFolder
            // 
            resources.ApplyResources(this.btnOpenPDFFolder, "btnOpenPDFFolder");
            this.btnOpenPDFFolder.ImageOptions.Image = Properties.Resources.folderopen_16;
            this.btnOpenPDFFolder.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnOpenPDFFolder.Name = "btnOpenPDFFolder";
            // 
            // btnOK
            // 
            this.tlpMain.SetColumnSpan(this.btnOK, 3);
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            // 
            // frmExportSuccess
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmExportSuccess";
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.pibState).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTestplanFile.Properties).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtPDFFile.Properties).EndInit();
            this.ResumeLayout(false);
        }

        internal TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.LabelControl lblMessage;
        internal PictureBox pibState;
        internal DevExpress.XtraEditors.LabelControl lblTestplanFile;
        internal DevExpress.XtraEditors.TextEdit txtTestplanFile;
        internal DevExpress.XtraEditors.LabelControl lblPDFFile;
        internal DevExpress.XtraEditors.TextEdit txtPDFFile;
        internal DevExpress.XtraEditors.SimpleButton btnOpenTestplanFile;
        internal DevExpress.XtraEditors.SimpleButton btnOpenTestplanFolder;
        internal DevExpress.XtraEditors.SimpleButton btnOpenPDFFile;
        internal DevExpress.XtraEditors.SimpleButton btnOpenPDFFolder;
        internal DevExpress.XtraEditors.SimpleButton btnOK;

        public frmExportSuccess(SettingsHandler formSettings)
        {
            // Dieser Aufruf ist für den Designer erforderlich.
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.ExportSuccess";
            base.InitializeComponent();
            InitializeComponent();

            // Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            Icon = Resources.logo;

            btnOK.Click += OK_Click;
            btnOpenPDFFile.Click += OpenPdfFile_Click;
            btnOpenPDFFolder.Click += OpenPdfFolder_Click;
            btnOpenTestplanFile.Click += OpenTestplanFile_Click;
            btnOpenTestplanFolder.Click += OpenTestplanFolder_Click;


        }

        public void Init(string testplanFile, string pdfFile)
        {
            txtTestplanFile.Text = testplanFile;
            txtPDFFile.Text = pdfFile;

            if (string.IsNullOrWhiteSpace(pdfFile))
            {
                btnOpenPDFFile.Enabled = false;
                btnOpenPDFFolder.Enabled = false;
                txtPDFFile.Text = Resources.Export_Success_FileNotCreated;
            }
        }

        private void OK_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void OpenPdfFile_Click(object sender, EventArgs e)
        {
            ShowFileFolder(txtPDFFile.Text, false);
        }

        private void OpenPdfFolder_Click(object sender, EventArgs e)
        {
            ShowFileFolder(txtPDFFile.Text, true);
        }

        private void OpenTestplanFile_Click(object sender, EventArgs e)
        {
            ShowFileFolder(txtTestplanFile.Text, false);
        }

        private void OpenTestplanFolder_Click(object sender, EventArgs e)
        {
            ShowFileFolder(txtTestplanFile.Text, true);
        }

        private void ShowFileFolder(string filename, bool folder)
        {
            if (string.IsNullOrWhiteSpace(filename))
            {
                return;
            }

            var workFile = filename;
            if (folder)
            {
                workFile = System.IO.Path.GetDirectoryName(filename);
            }

            ProcessStartInfo psi = new ProcessStartInfo(workFile);
            psi.UseShellExecute = true;

            try
            {
                System.Diagnostics.Process.Start(psi);
            }
            catch (Exception ex)
            {
                DevExpress.XtraEditors.XtraMessageBox.Show(Resources.Msg_Error_OpenFile
                                                                    .Replace("{n}", Environment.NewLine)
                                                                    .Replace("{MESSAGE}", ex.Message),
                                                            Resources.Msg_TitleError,
                                                            MessageBoxButtons.OK,
                                                            MessageBoxIcon.Error);
            }

        }
    }
}
