/*
 * A base DevExpress form that restores its window settings through _formSettingsHandler on Load
 * and saves them after each later size or location change. Subclasses must call
 * InitializeComponent to hook these events and must set the handler before Load runs.
 */
using System;
using DevExpress.XtraEditors;

namespace Talratra.Settings.Forms
{
	public class XtraFormExt : DevExpress.XtraEditors.XtraForm
	{
		protected SettingsHandler _formSettingsHandler;
		private System.ComponentModel.IContainer components;
		protected string WINDOWNAME = "";
		/// <summary>
		/// Blocks saving until Load has finished restoring, so the moves made during the restore do
		/// not overwrite the stored values.
		/// </summary>
		bool _onInit = true;

		protected void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.SuspendLayout();
			this.ClientSize = new System.Drawing.Size(284, 261);
			this.Name = "XtraFormExt";
			this.Load += new EventHandler(FormExt_Load);
			this.SizeChanged += new EventHandler(FormExt_SizeChanged);
			this.LocationChanged += new System.EventHandler(this.FormExt_LocationChanged);
			this.ResumeLayout(false);

		}

		private void FormExt_Load(object sender, EventArgs e)
		{
			_formSettingsHandler.RestoreWindowSettings(this, WINDOWNAME);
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
