/*
 * Base form that puts back its saved bounds and window state on Load, then saves them through the
 * settings handler after each later resize or move.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Talratra.Settings.Forms
{
    public class FormExt: Form
    {
        /// <summary>
        /// Stays true until Load has restored the window, so the size and location changes caused
        /// by the restore itself are not written back.
        /// </summary>
        private bool _onInit = true;
        /// <summary>
        /// Must be assigned before Load fires, because both restore and save go through it.
        /// </summary>
        protected SettingsHandler _formSettingsHandler;
        protected string WINDOWNAME = "";

        protected void InitializeComponent()
        {

            this.SuspendLayout();
            // 
            // FormExt
            // 
            this.ClientSize = new System.Drawing.Size(284, 261);
            this.Name = "FormExt";
            this.Load += new System.EventHandler(this.FormExt_Load);
            this.SizeChanged += new EventHandler(FormExt_SizeChanged);
            this.LocationChanged += new EventHandler(FormExt_LocationChanged);
            this.ResumeLayout(false);
        }

        private void FormExt_Load(object sender, EventArgs e)
        {
            this._formSettingsHandler.RestoreWindowSettings(this, WINDOWNAME);
            this._onInit = false;
        }

        private void FormExt_SizeChanged(object sender, EventArgs e)
        {
            if (this._onInit == false)
            {
                this._formSettingsHandler.SaveWindowSettings(this, WINDOWNAME);
            }
        }

        private void FormExt_LocationChanged(object sender, EventArgs e)
        {
            if (this._onInit == false)
            {
                this._formSettingsHandler.SaveWindowSettings(this, WINDOWNAME);
            }
        }
    }
}
