/*
 * Keeps the list of option pages, opens the options dialog over them, and passes the dialog's
 * password checks and password change requests on to outside subscribers. Every control given to
 * RegisterControl is initialised with the common settings, and the constructor registers the
 * common tolerances page first. When the dialog closes, each page is saved unless the dialog
 * forced a restart, and RestartRequired gathers whether any page needs one. A forced restart is
 * remembered for the life of this handler, so each later ShowOptionsDialog call only shows the
 * restart-pending message.
 */
using Talratra.Settings;
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.Options.UI;
using System.Collections.Generic;

namespace Talratra.Testplan.Common.Options
{
    /// <summary>
    /// Klasse zum Bearbeiten der Optionen
    /// </summary>
    public class OptionsHandler
    {
        /// <summary>
        /// Kept in registration order; the dialog lists the pages in this order and receives this
        /// same list on every opening.
        /// </summary>
        List<IOptionsControl> registeredControls = new List<IOptionsControl>();

        public delegate void CheckPasswordEventHandler(string password, ref bool valid);
        public delegate void RequestPasswordChangeEventHandler(string oldPassword, string newPassword, ref bool valid);

        public event CheckPasswordEventHandler CheckPassword;
        public event RequestPasswordChangeEventHandler RequestPasswordChange;

        ISettingsHandler _commonSettingsHandler;
        Forms.Settings.SettingsHandler _formSettingsHandler;
        /// <summary>
        /// Copied from the dialog's ForceRestart on close and never reset here, so once true it
        /// blocks all later openings.
        /// </summary>
        bool _forceRestart;

        /// <summary>
        /// Commons Settings
        /// </summary>
        public OptionsHandler(ISettingsHandler commonSettingsHandler)
        {
            _commonSettingsHandler = commonSettingsHandler;
            // Direct cast, so the named handler must be this concrete type or the constructor
            // throws; a null result passes through to the dialogs.
            _formSettingsHandler = (Forms.Settings.SettingsHandler)_commonSettingsHandler.GetCustomSettingsHandlerByName("FormSettingsHandler");

            RegisterControl(new CommonTolerances.UI.uctOptionsCommonTolerances());
        }

        /// <summary>
        /// If True, a restart is required
        /// </summary>
        public bool RestartRequired { get; set; }

        /// <summary>
        /// Registers a control to be an option, the control is initialized with the given common settings
        /// </summary>
        /// <param name="control"></param>
        public void RegisterControl(IOptionsControl control)
        {
            registeredControls.Add(control);
            control.Init(_commonSettingsHandler);
        }

        /// <summary>
        /// Shows the dialog
        /// </summary>
        public void ShowOptionsDialog(IOptionsControl selectControl, string commonSettingsPath)
        {
            // Reset on each opening, so RestartRequired reflects only the pages of the dialog that
            // was closed last.
            RestartRequired = false;
            if (_forceRestart) // RestartPending
            {
                DevExpress.XtraEditors.XtraMessageBox.Show(Properties.Resources.Message_RestartPending, Properties.Resources.Msg_TitleError, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                return;
            }

            frmOptions frmOptions = new frmOptions(_formSettingsHandler);
            frmOptions.FormClosing += OptionsDialog_FormClosing;
            frmOptions.CheckPassword += OptionsDialog_CheckPassword;
            frmOptions.RequestPasswordChange += OptionsDialog_RequestPasswordChange;
            frmOptions.Init(registeredControls, selectControl, commonSettingsPath);
            frmOptions.ShowDialog();
        }

        private void OptionsDialog_RequestPasswordChange(string oldPassword, string newPassword, ref bool valid)
        {
            RequestPasswordChange?.Invoke(oldPassword, newPassword, ref valid);
        }

        private void OptionsDialog_CheckPassword(string password, ref bool valid)
        {
            // valid arrives with the dialog's current value and any subscriber may set it; with no
            // subscriber it stays unchanged. The result then switches admin mode on or off for
            // every page.
            CheckPassword?.Invoke(password, ref valid);

            foreach (var ctrl in registeredControls)
                ctrl.ChangeAdminMode(valid);
        }

        /// <summary>
        /// Tritt ein, wenn der Optionsdialog geschlossen wird. Speichert die Änderungen, sofern kein Neustart erzwungen wird.
        /// </summary>
        private void OptionsDialog_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            frmOptions frmOptions = sender as frmOptions;

            _forceRestart = frmOptions.ForceRestart;

            foreach (var ctrl in registeredControls)
            {
                if (!frmOptions.ForceRestart) // kein ForceRestart
                    ctrl.Save();

                // Evaluated even when saving is skipped, so restart needs of the pages are still
                // reported after a forced restart.
                RestartRequired = RestartRequired || ctrl.RestartRequired; // Merkt sich, ob ein Control einen Neustart benötigt
            }
        }
    }
}
