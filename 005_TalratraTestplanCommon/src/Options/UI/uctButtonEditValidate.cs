/*
 * A folder-path editor built on a ButtonEdit with four buttons looked up by index: Edit (0), OK
 * (1), Cancel (2) and Open (3). In view mode only Edit and Open show and typing is hidden. Edit
 * switches to edit mode, where the text can be typed and OK or Cancel ends the edit. Path holds
 * the last accepted folder and changes only when a typed path passes validation or a folder is
 * picked in the browser. ValidateData requires that the folder exists and that a test file can be
 * written there, and shows an error message otherwise.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using Talratra.Testplan.Common.Properties;

// ReSharper disable NonLocalizedString

namespace Talratra.Testplan.Common.Options.UI
{
    public class uctButtonEditValidate : UserControl
    {
        /// <summary>
        /// True from the Edit click until OK succeeds or Cancel is pressed; while it is set,
        /// validation checks the typed text instead of Path.
        /// </summary>
        private bool _editModeActive;

        private readonly EditorButton btnEdit;
        private readonly EditorButton btnOK;
        private readonly EditorButton btnCancel;
        private readonly EditorButton btnOpen;

        private IContainer components;
        private ButtonEdit btnEditValidate;

        #region Constructor

        public uctButtonEditValidate()
        {
            InitializeComponent();
            // These indices follow the order of AddRange in InitializeComponent; reordering that
            // list breaks this lookup and the index checks in the click handler.
            btnEdit = btnEditValidate.Properties.Buttons[0];
            btnOK = btnEditValidate.Properties.Buttons[1];
            btnCancel = btnEditValidate.Properties.Buttons[2];
            btnOpen = btnEditValidate.Properties.Buttons[3];

            btnCancel.Visible = false;
            btnOK.Visible = false;
            btnOpen.Visible = true;
            btnEdit.Visible = true;

            btnEditValidate.ButtonClick += BtnEditValidate_ButtonClick;
            btnEditValidate.Validating += BtnEditValidate_Validating;
        }

        #endregion

        public void Init(string path)
        {
            btnEditValidate.Text = path;
            Path = path;

            // IsAdminMode is read only here, so changing it after Init has no effect;
            // ChangeAdminMode toggles the editor afterwards.
            if (!IsAdminMode)
            {
                btnEditValidate.Enabled = false;
            }
        }

        public string Path { get; private set; } = "";
        public bool IsAdminMode { get; set; } = true;

        public void ChangeAdminMode(bool enabled)
        {
            btnEditValidate.Enabled = enabled;
        }

        #region EventHandler

        private void BtnEditValidate_Validating(object sender, CancelEventArgs e)
        {
            if (_editModeActive)
            {
                var directory = (string) btnEditValidate.EditValue;
                // An empty or missing folder cancels validation, which keeps focus in the editor;
                // ValidateData then shows the matching error message.
                e.Cancel = string.IsNullOrEmpty(directory) || !Directory.Exists(directory);
                ValidateData();
                if (!e.Cancel)
                {
                    Path = btnEditValidate.Text;
                }
            }
        }

        private void BtnEditValidate_ButtonClick(object sender, ButtonPressedEventArgs e)
        {
            // The index of the pressed button in the Buttons collection selects the action.
            var index = ((ButtonEdit) sender).Properties.Buttons.IndexOf(e.Button);
            if (index == 0)
            {
                _editModeActive = true;
                btnEditValidate.Focus();
                btnEditValidate.Properties.TextEditStyle = TextEditStyles.Standard;
                btnCancel.Visible = true;
                btnOK.Visible = true;
                btnOpen.Visible = false;
                btnEdit.Visible = false;
            }
            else if (index == 1)
            {
                // Marking the editor modified makes DoValidate run the Validating handler even
                // when the text is unchanged; on failure the editor stays in edit mode.
                btnEditValidate.IsModified = true;
                if (!btnEditValidate.DoValidate())
                    return;

                _editModeActive = false;
                btnEditValidate.Properties.TextEditStyle = TextEditStyles.HideTextEditor;
                btnCancel.Visible = false;
                btnOK.Visible = false;
                btnOpen.Visible = true;
                btnEdit.Visible = true;
            }
            else if (index == 2)
            {
                // The text is restored to Path, and edit mode is cleared before DoValidate, so the
                // Validating handler skips its checks and the restore cannot fail.
                btnEditValidate.Text = Path;
                _editModeActive = false;
                btnEditValidate.IsModified = true;
                btnEditValidate.DoValidate();

                // Focus leaves the editor for the next control.
                btnEditValidate.SelectNextControl(btnEditValidate, true, true, true, true);

                btnEditValidate.Properties.TextEditStyle = TextEditStyles.HideTextEditor;
                btnCancel.Visible = false;
                btnOK.Visible = false;
                btnOpen.Visible = true;
                btnEdit.Visible = true;
            }
            else if (index == 3)
            {
                var dialog = new DevExpress.XtraEditors.XtraFolderBrowserDialog();
                dialog.UseParentFormIcon = true;
                dialog.SelectedPath = btnEditValidate.Text != "" ? btnEditValidate.Text : "";
                if (dialog.ShowDialog() == DialogResult.OK)
                {
                    // A folder picked here becomes Path at once, without the existence and write
                    // checks.
                    btnEditValidate.Text = dialog.SelectedPath;
                    Path = btnEditValidate.Text;
                }
            }
        }

        #endregion

        /// <summary>
        /// Returns true only when the folder exists and a test file can be written there. In edit
        /// mode it checks the typed text, else Path, and it shows an error message for the first
        /// failed check.
        /// </summary>
        public bool ValidateData()
        {
            var directory = Path;
            if (_editModeActive)
            {
                directory = btnEditValidate.Text;
            }

            var result = true;
            //Check Directory
            if (!Directory.Exists(directory))
            {
                result = false;
                DevExpress.XtraEditors.XtraMessageBox.Show(Resources
                    .Msg_ErrorDirectorNotFound,
                    Resources.Msg_TitleError,
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            else if (!CheckRights(directory))
            {
                // The rights check runs only for a folder that exists.
                result = false;
                DevExpress.XtraEditors.XtraMessageBox.Show(Resources
                        .Msg_UnsufficentRights,
                    Resources.Msg_TitleError,
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            return result;
        }

        /// <summary>
        /// Tests write access by creating and then deleting a new, uniquely named file in the folder. Any
        /// exception, such as access denied or a bad path, makes the result false.
        /// </summary>
        private bool CheckRights(string path)
        {
            var result = false;

            try
            {
                var testFile = System.IO.Path.Combine(path, "Test_" + Guid.NewGuid().ToString("N") + ".txt");
                // CreateNew fails if the file already exists; the random GUID name keeps this from
                // clashing with an existing file.
                var sw = new StreamWriter(new FileStream(testFile, FileMode.CreateNew, FileAccess.Write));
                sw.WriteLine("Here is the first string.");
                sw.Close();
                // If the delete throws, result stays false even though the write worked, and the
                // test file may remain.
                File.Delete(testFile);
                result = true;
            }
            catch (Exception ex) {
                // The failure reason goes only to debug output; the caller sees just false.
                System.Diagnostics.Debug.WriteLine(ex.Message);
            }

            return result;
        }

        #region Designer

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Buttons Edit and Open start visible and OK and Cancel hidden; the constructor sets the
        /// same states again.
        /// </summary>
        private void InitializeComponent()
        {
            var editImageOptions = new EditorButtonImageOptions();
            var editAppearance = new SerializableAppearanceObject();
            var editAppearanceHovered = new SerializableAppearanceObject();
            var editAppearancePressed = new SerializableAppearanceObject();
            var editAppearanceDisabled = new SerializableAppearanceObject();
            var okImageOptions = new EditorButtonImageOptions();
            var okAppearance = new SerializableAppearanceObject();
            var okAppearanceHovered = new SerializableAppearanceObject();
            var okAppearancePressed = new SerializableAppearanceObject();
            var okAppearanceDisabled = new SerializableAppearanceObject();
            var cancelImageOptions = new EditorButtonImageOptions();
            var cancelAppearance = new SerializableAppearanceObject();
            var cancelAppearanceHovered = new SerializableAppearanceObject();
            var cancelAppearancePressed = new SerializableAppearanceObject();
            var cancelAppearanceDisabled = new SerializableAppearanceObject();
            var openImageOptions = new EditorButtonImageOptions();
            var openAppearance = new SerializableAppearanceObject();
            var openAppearanceHovered = new SerializableAppearanceObject();
            var openAppearancePressed = new SerializableAppearanceObject();
            var openAppearanceDisabled = new SerializableAppearanceObject();
            btnEditValidate = new ButtonEdit();
            ((ISupportInitialize) btnEditValidate.Properties).BeginInit();
            SuspendLayout();
            // 
            // btnEditValidate
            // 
            btnEditValidate.Dock = DockStyle.Fill;
            btnEditValidate.Location = new Point(0, 0);
            btnEditValidate.Name = "btnEditValidate";
            editImageOptions.Image = Resources.edit_pencil;
            btnEditValidate.Properties.Buttons.AddRange(new EditorButton[]
            {
                new EditorButton(ButtonPredefines.Glyph, "Edit", -1, true, true, false, editImageOptions,
                    new KeyShortcut(Keys.None), editAppearance, editAppearanceHovered, editAppearancePressed,
                    editAppearanceDisabled, "", null, null, ToolTipAnchor.Default),
                new EditorButton(ButtonPredefines.OK, "OK", -1, true, false, false, okImageOptions,
                    new KeyShortcut(Keys.None), okAppearance, okAppearanceHovered, okAppearancePressed,
                    okAppearanceDisabled, "", null, null, ToolTipAnchor.Default),
                new EditorButton(ButtonPredefines.Close, "Cancel", -1, true, false, false, cancelImageOptions,
                    new KeyShortcut(Keys.None), cancelAppearance, cancelAppearanceHovered, cancelAppearancePressed,
                    cancelAppearanceDisabled, "", null, null, ToolTipAnchor.Default),
                new EditorButton(ButtonPredefines.Ellipsis, "...", -1, true, true, false, openImageOptions,
                    new KeyShortcut(Keys.None), openAppearance, openAppearanceHovered, openAppearancePressed,
                    openAppearanceDisabled, "", null, null, ToolTipAnchor.Default)
            });
            btnEditValidate.Properties.TextEditStyle = TextEditStyles.HideTextEditor;
            btnEditValidate.Size = new Size(459, 20);
            btnEditValidate.TabIndex = 18;
            // 
            // uctButtonEditValidate
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(btnEditValidate);
            Name = "uctButtonEditValidate";
            Size = new Size(459, 20);
            ((ISupportInitialize) btnEditValidate.Properties).EndInit();
            ResumeLayout(false);
        }

        #endregion
    }
}
