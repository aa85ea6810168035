/*
 * The ribbon-form counterpart of XtraFormExt, with the same flow: InitializeComponent wires Load,
 * SizeChanged and LocationChanged, Load restores the settings under WINDOWNAME, and later size or
 * location changes save them.
 */
using System;
using DevExpress.XtraBars.Ribbon;

namespace Talratra.Settings.Forms
{
	public class XtraRibbonFormExt : DevExpress.XtraBars.Ribbon.RibbonForm
	{
		protected SettingsHandler _formSettingsHandler;
		private System.ComponentModel.IContainer components;
		protected string WINDOWNAME = "";
		bool _onInit = true;

		protected void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.SuspendLayout();
			this.ClientSize = new System.Drawing.Size(284, 261);
			this.Name = "XtraRibbonFormExt";
			this.Load += new EventHandler(FormExt_Load);
			this.SizeChanged += new EventHandler(FormExt_SizeChanged);
			this.LocationChanged += new System.EventHandler(this.FormExt_LocationChanged);
			this.ResumeLayout(false);

		}

		private void FormExt_Load(object sender, EventArgs e)
		{
			_formSettingsHandler.RestoreWindowSettings(this, WINDOWNAME);
			// This flag is cleared only after restoring, so the resize and move caused by the
			// restore itself are not saved back.
			_onInit = false;
		}

		private void FormExt_SizeChanged(object sender, EventArgs e)
		{
			if (!_onInit)
			{
				_formSettingsHandler.SaveWindowSettings(this, WINDOWNAME);
			}
		}

		private void FormExt_LocationChanged(object sender, EventArgs e)
		{
			if (!_onInit)
			{
				_formSettingsHandler.SaveWindowSettings(this, WINDOWNAME);
			}
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
	}
}
