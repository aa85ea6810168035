/*
 * Two-pane options dialog: the list on the left holds the option controls themselves and shows
 * their DisplayName, and the selected control is docked into the right pane. Init must run before
 * the dialog is shown. It wires each control's SettingsChanged so that a change on any page is
 * broadcast to all pages, and it enables the unlock button only if the common settings folder is
 * writable. Unlocking asks for a password through frmUnlock and raises CheckPassword, and password
 * change requests from that form are passed on through RequestPasswordChange. DoForceRestart
 * closes the dialog with ForceRestart set.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Options.UI
{
    /// <summary>
    /// Formular zum Editieren der Optionen
    /// </summary>
    public partial class frmOptions : Talratra.Settings.Forms.XtraFormExt
    {
        SettingsHandler _formSettings;
        List<IOptionsControl> _controlList = new List<IOptionsControl>();
        /// <summary>
        /// Set by the Close button so that a DoForceRestart call during that close does nothing.
        /// </summary>
        bool _isClosing;

        public delegate void CheckPasswordEventHandler(string Password, ref bool Valid);
        public delegate void RequestPasswordChangeEventHandler(string OldPassword, string NewPassword, ref bool Valid);

        public event CheckPasswordEventHandler CheckPassword;
        public event RequestPasswordChangeEventHandler RequestPasswordChange;

        public frmOptions(SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.Options";
            base.InitializeComponent();

            _formSettings = formSettings;
            InitializeComponent();

            Icon = Resources.logo;

            // Restores the divider position stored under "Options", or 300 when none is stored;
            // SplitterMoved writes it back on every move.
            spcMain.SplitterPosition = _formSettings.LoadSplitterSettings("Options", 300);
            tvNavigation.SelectedIndexChanged += TvNavigation_SelectedIndexChanged;
            tvNavigation.CustomItemDisplayText += TvNavigation_CustomItemDisplayText;
            btnUnlock.Click += BtnUnlock_Click;
            btnClose.Click += BtnClose_Click;
            spcMain.SplitterMoved += SpcMain_SplitterMoved;
        }

        /// <summary>
        /// If True, the Application has to restart
        /// </summary>
        public bool ForceRestart { get; set; }

        /// <summary>
        /// Initialisiert den Dialog
        /// </summary>
        public void Init(List<IOptionsControl> controlList, IOptionsControl selectControl, string commonSettingsPath)
        {
            // Detaches the handlers from the controls of an earlier Init, so calling Init again
            // does not deliver SettingsChanged twice.
            _controlList.ForEach(c => c.SettingsChanged -= Control_SettingsChanged);
            _controlList.Clear();

            foreach (IOptionsControl control in controlList)
            {
                control.SettingsChanged += Control_SettingsChanged;
                _controlList.Add(control);

                // OnDisplayed is called for each page here at Init, not when the page is selected.
                control.OnDisplayed();
            }

            tvNavigation.Items.Clear();
            tvNavigation.Items.AddRange(_controlList.ToArray());

            if (tvNavigation.Items.Count > 0)
            {
                // Selected item
                if (selectControl != null)
                    tvNavigation.SelectedItem = selectControl;

                // Falls back to the first page when no control was requested or the requested one
                // did not end up selected.
                if (tvNavigation.SelectedItem == null && tvNavigation.Items.Count > 0)
                    tvNavigation.SelectedIndex = 0;
            }

            var isAdmin = false;
            try
            {
                // Prüfen, ob der Speicherort schreibbar ist.
                if (!System.IO.Directory.Exists(commonSettingsPath))
                    System.IO.Directory.CreateDirectory(commonSettingsPath);

                // A randomly named temporary file is created and deleted at once to prove write
                // access; the folder created above remains.
                string tstFile = System.IO.Path.Combine(commonSettingsPath, Guid.NewGuid().ToString() + ".tmp");
                // Datei anlegen
                using (var file = System.IO.File.Create(tstFile))
                { }
                // Datei wieder löschen
                System.IO.File.Delete(tstFile);

                // Reached only if creating the folder and the file and deleting the file all
                // succeeded; any exception skips this line and leaves the unlock button disabled.
                isAdmin = true;
            }
            catch { }

            btnUnlock.Enabled = isAdmin; // Allgemeine Einstellungen bearbeiten
        }

        public void DoForceRestart()
        {
            if (_isClosing)
                return;

            // OptionsHandler's FormClosing handler reads this flag and skips saving the pages when
            // it is set.
            ForceRestart = true;

            Close();
        }

        private void SpcMain_SplitterMoved(object sender, EventArgs e)
        {
            _formSettings.SaveSplitterSettings("Options", spcMain.SplitterPosition);
        }

        private void TvNavigation_CustomItemDisplayText(object sender, CustomItemDisplayTextEventArgs e)
        {
            var control = e.Value as IOptionsControl;
            if (control != null)
                e.DisplayText = control.DisplayName;
        }

        private void Control_SettingsChanged(EnumOptionChangedSource source)
        {
            // The broadcast includes the control that raised the change.
            _controlList.ForEach(c => c.NotifySettingsChanged(source));
        }

        private void TvNavigation_SelectedIndexChanged(object sender, EventArgs e)
        {
            IOptionsControl control = null;

            // Panel2 holds at most the one page added below; that page is saved before it is
            // replaced, but only if it saves on change.
            if (spcMain.Panel2.Controls.Count > 0)
                control = (IOptionsControl)spcMain.Panel2.Controls[0];

            if (control != null && control.SaveOnChange)
                control.Save();

            spcMain.Panel2.Controls.Clear();

            if (tvNavigation.SelectedItem != null)
            {
                control = (IOptionsControl)tvNavigation.SelectedItem;

                // Every registered page must derive from Control; otherwise the as cast gives null
                // and setting Dock throws.
                var ctrl = control as Control;
                ctrl.Dock = DockStyle.Fill;
                spcMain.Panel2.Controls.Add(ctrl);
            }
        }

        private void BtnClose_Click(object sender, EventArgs e)
        {
            _isClosing = true;

            // offenes Control speichern, wenn Daten bereits eingetragen sind
            IOptionsControl control = null;
            if (spcMain.Panel2.Controls.Count > 0)
                control = (IOptionsControl)spcMain.Panel2.Controls[0];

            // Only the visible page is saved here; OptionsHandler's closing handler then saves
            // every page again unless a restart was forced.
            if (control != null && control.SaveOnChange)
                control.Save();

            DialogResult = DialogResult.OK;
            Close();
        }

        private void BtnUnlock_Click(object sender, EventArgs e)
        {
            var valid = false;
            var returnCancel = false;
            // The loop repeats while the password is wrong and the user did not cancel. A wrong
            // password without cancel gives true ^ false = true and asks again; a correct password
            // gives false ^ false and a cancel gives true ^ true, and both end the loop.
            do
            {
                var unlockForm = new frmUnlock(_formSettings);
                unlockForm.RequestPasswordChange += Unlock_RequestPasswordChange;
                if (unlockForm.ShowDialog() == DialogResult.OK)
                {
                    // valid is passed by reference so subscribers can set it; with none it stays
                    // false and the error message appears on every attempt.
                    CheckPassword?.Invoke(unlockForm.Password, ref valid);
                    if (!valid)
                        XtraMessageBox.Show(Resources.Msg_ErrorUnlock, Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                else
                    returnCancel = true;
                // Each attempt uses a new form, which is disposed before the next one opens.
                unlockForm.Dispose();
            } while (!valid ^ returnCancel);
        }

        private void Unlock_RequestPasswordChange(string OldPassword, string NewPassword, ref bool Valid)
        {
            RequestPasswordChange?.Invoke(OldPassword, NewPassword, ref Valid);
        }
    }
}
