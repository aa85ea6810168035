/*
 * Collects export settings in a modal dialog. Init copies defaults from an ExportOptionsSettings
 * object into the controls, hides rows for features the settings turn off, and shrinks the form by
 * their height. The ExportOptions property reads the controls back into a new ExportOptions on
 * each access. Whenever the file type, prefix or suffix changes, GetFileName rebuilds the target
 * path: it strips the previously applied prefix and suffix kept in _prefix and _suffix, adds the
 * new ones and combines the result with _exportPath. Init fills the lists the handlers read, so it
 * has to run before the dialog is used.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.Extensions;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Units;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.Export.UI
{
    public class frmExportOptions : Talratra.Settings.Forms.XtraFormExt
    {

        /// <summary>
        /// Looked up by name in Init; its CommonToleranceClasses fill the tolerance combo and
        /// resolve the default class by name.
        /// </summary>
        private Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler _commonToleranceSettings;
        private ExportOptionsSettings _dialogSettings;

        /// <summary>
        /// Directory that GetFileName combines every target name with; replaced by the folder
        /// picked in the save dialog.
        /// </summary>
        private string _exportPath;
        /// <summary>
        /// Default template from the settings; restored each time the file type is switched to
        /// Excel, even after another template was browsed.
        /// </summary>
        private string _excelTemplateFile;
        /// <summary>
        /// Start folder of the template browse dialog, updated to the folder of each picked
        /// template.
        /// </summary>
        private string _excelTemplatePath;
        /// <summary>
        /// Passed through to ExportOptions unchanged; no control edits it.
        /// </summary>
        private bool _exportHeader;

        /// <summary>
        /// Last applied suffix; GetFileName strips this value before appending the new one, so the
        /// text handlers update it only after rebuilding the name.
        /// </summary>
        private string _suffix;
        private string _prefix;

        /// <summary>
        /// Position of the custom entry, appended after all common classes, so it equals the class
        /// count, e.g. 3 for three classes.
        /// </summary>
        private int _customToleranceIndex;

        /// <summary>
        /// True while Init runs; only TestplanTypes_SelectedIndexChanged checks it, so the other
        /// handlers still fire during Init.
        /// </summary>
        private bool _onInit;

        private System.ComponentModel.IContainer components;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbCommonTolerances;
        internal DevExpress.XtraEditors.LabelControl lblCustomToleranceLength;
        internal DevExpress.XtraEditors.LabelControl lblCustomToleranceChamfer;
        internal DevExpress.XtraEditors.LabelControl lblCustomToleranceAngle;
        internal DevExpress.XtraEditors.LabelControl lblFileType;
        internal DevExpress.XtraEditors.LabelControl lblFileName;
        internal DevExpress.XtraEditors.LabelControl lblExcelTemplateFileName;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbFileType;
        internal System.Windows.Forms.TableLayoutPanel tlpFile;
        internal DevExpress.XtraEditors.LabelControl Label1;
        internal DevExpress.XtraEditors.CheckEdit chkHideWorksheet;
        internal DevExpress.XtraEditors.LabelControl lblPrefix;
        internal DevExpress.XtraEditors.TextEdit txtPrefix;
        internal DevExpress.XtraEditors.LabelControl lblCreatePDFTarget;
        internal DevExpress.XtraEditors.CheckEdit chkCreatePDFTarget;
        internal DevExpress.XtraEditors.LabelControl lblCreatePDFSource;
        internal DevExpress.XtraEditors.CheckEdit chkCreatePDFSource;
        internal DevExpress.XtraEditors.LabelControl lblExportAuthorData;
        internal DevExpress.XtraEditors.CheckEdit chkExportAuthorData;
        internal DevExpress.XtraEditors.TextEdit txtSuffix;
        internal DevExpress.XtraEditors.SimpleButton btnCancel;
        internal DevExpress.XtraEditors.CheckEdit chkAddTolerances;
        internal DevExpress.XtraEditors.SimpleButton btnExport;
        internal DevExpress.XtraEditors.GroupControl grpTestplanType;
        internal System.Windows.Forms.TableLayoutPanel tlpMain;
        internal DevExpress.XtraEditors.GroupControl grpFileInfo;
        internal DevExpress.XtraEditors.GroupControl grpCommonTolerances;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal DevExpress.XtraEditors.LabelControl lblAddTolerances;
        internal DevExpress.XtraEditors.LabelControl lblToleranceClass;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel2;
        internal DevExpress.XtraEditors.LabelControl lblTestplanType;
        internal DevExpress.XtraEditors.ComboBoxEdit cmbTestplanTypes;
        internal DevExpress.XtraEditors.ButtonEdit txtTargetFileName;
        internal DevExpress.XtraEditors.ButtonEdit txtExcelTemplateFileName;
        private uctCustomTolerance ctLength;
        private uctCustomTolerance ctChamfer;
        private uctCustomTolerance ctAngle;


        public frmExportOptions(Talratra.Testplan.Common.Forms.Settings.SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "Testplan.ExportOptions";
            // The base form's setup runs first, then this form's designer setup; handlers are
            // attached only afterwards, so designer property values never reach them.
            base.InitializeComponent();
            InitializeComponent();
            this.Text = Resources.frmExport_Title;
            this.Icon = Resources.logo;
            txtExcelTemplateFileName.ButtonClick += ExcelTemplate_ButtonClick;
            txtTargetFileName.ButtonClick += TargetFile_ButtonClick;
            txtSuffix.TextChanged += Suffix_TextChanged;
            txtPrefix.TextChanged += Prefix_TextChanged;
            chkAddTolerances.CheckedChanged += AddTolerances_CheckChanged;

            cmbTestplanTypes.SelectedIndexChanged += TestplanTypes_SelectedIndexChanged;
            cmbFileType.SelectedIndexChanged += FileType_SelectedIndexChanged;
            cmbCommonTolerances.SelectedIndexChanged += CommonTolerances_SelectedIndexChanged;

            btnExport.Click += Export_Click;
            btnCancel.Click += Cancel_Click;
        }

        /// <summary>
        /// The order of steps matters. Lists and tolerance editors are filled first, then unused
        /// rows are hidden, then texts and check boxes are set. The prefix and suffix texts are set
        /// while the target box is still empty, so their handlers leave it empty, and the target
        /// name is built only afterwards.
        /// </summary>
        public void Init(ExportOptionsSettings dialogSettings, ISettingsHandler applicationSettings)
        {
            _onInit = true;

            _dialogSettings = dialogSettings;
            _exportPath = dialogSettings.DefaultExportPath;
            _excelTemplateFile = dialogSettings.DefaultExcelTemplateFile;
            _exportHeader = dialogSettings.DefaultExportHeader;
            _prefix = dialogSettings.DefaultPrefix;
            _suffix = dialogSettings.DefaultSuffix;

            this._commonToleranceSettings = applicationSettings.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler") as Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler;

            if (!string.IsNullOrEmpty(_excelTemplateFile))
            {
                _excelTemplatePath = System.IO.Path.GetDirectoryName(_excelTemplateFile);
            }

            // A missing or nonexistent export folder falls back to the user's documents folder.
            if (string.IsNullOrEmpty(_exportPath) || !System.IO.Directory.Exists(_exportPath))
            {
                _exportPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal);
            }

            cmbTestplanTypes.Properties.Items.Clear();
            cmbTestplanTypes.Properties.Items.AddRange(this._dialogSettings.TestplanTypes);
            if (this._dialogSettings.TestplanTypes.Contains(this._dialogSettings.DefaultTestplanType))
            {
                cmbTestplanTypes.SelectedItem = this._dialogSettings.DefaultTestplanType;
            }
            else if (this._dialogSettings.TestplanTypes.Any())
            {
                cmbTestplanTypes.SelectedIndex = 0;
            }

            cmbCommonTolerances.Properties.Items.Clear();
            cmbCommonTolerances.Properties.Items.AddRange(this._commonToleranceSettings.CommonToleranceClasses);
            // Items.Add returns the index of the new item; with two common classes the custom
            // entry lands at index 2.
            _customToleranceIndex = cmbCommonTolerances.Properties.Items.Add(Resources.Export_Custom);

            // The angle editor gets degree units. A null default means a zero range in the class's
            // default unit.
            var defaultUnit = UnitHandler.Instance.GetDefaultUnitByClass(EnumUnitClass.Degree);
            var availableUnits = UnitHandler.Instance.GetUnitsByClass(EnumUnitClass.Degree);

            if (_dialogSettings.DefaultToleranceAngle == null)
            {
                ctAngle.Init(0, 0, defaultUnit, availableUnits);
            }
            else
            {
                ctAngle.Init(_dialogSettings.DefaultToleranceAngle.MinValue, _dialogSettings.DefaultToleranceAngle.MaxValue, _dialogSettings.DefaultToleranceAngle.Unit, availableUnits);
            }

            // The chamfer and length editors both use the length unit class loaded here.
            defaultUnit = UnitHandler.Instance.GetDefaultUnitByClass(EnumUnitClass.Length);
            availableUnits = UnitHandler.Instance.GetUnitsByClass(EnumUnitClass.Length);

            if (_dialogSettings.DefaultToleranceChamfer == null)
            {
                ctChamfer.Init(0, 0, defaultUnit, availableUnits);
            }
            else
            {
                ctChamfer.Init(_dialogSettings.DefaultToleranceChamfer.MinValue, _dialogSettings.DefaultToleranceChamfer.MaxValue, _dialogSettings.DefaultToleranceChamfer.Unit, availableUnits);
            }

            if (_dialogSettings.DefaultToleranceLength == null)
            {
                ctLength.Init(0, 0, defaultUnit, availableUnits);
            }
            else
            {
                ctLength.Init(_dialogSettings.DefaultToleranceLength.MinValue, _dialogSettings.DefaultToleranceLength.MaxValue, _dialogSettings.DefaultToleranceLength.Unit, availableUnits);
            }

            cmbFileType.Properties.Items.Clear();
            cmbFileType.Properties.Items.AddRange(this._dialogSettings.SupportedFileTypes);

            if (this._dialogSettings.SupportedFileTypes.Contains(this._dialogSettings.DefaultFileType))
            {
                cmbFileType.SelectedItem = this._dialogSettings.DefaultFileType;
            }
            else if (this._dialogSettings.SupportedFileTypes.Any())
            {
                cmbFileType.SelectedIndex = 0;
            }

            // With a single supported type there is nothing to choose, so the combo is locked.
            cmbFileType.Enabled = this._dialogSettings.SupportedFileTypes.Count > 1;



            //HANDLE GUI ELEMENTS
            //Handle visibility
            var height = 0;
            var hiddenRows = 0;

            // Each HideRow result is added up. The testplan row only shrinks the form, while the
            // hidden file rows shrink both grpFileInfo and the form by the same amount.
            if (!_dialogSettings.EnableTestplanSelection)
            {
                height += tlpMain.HideRow(1);
            }

            // Rows 4 and 5 hold the template picker and the hide-worksheet box, which only apply
            // to Excel output.
            if (!_dialogSettings.SupportedFileTypes.Any(t => t.FileType == EnumFileType.Excel))
            {
                hiddenRows += tlpFile.HideRow(4);
                hiddenRows += tlpFile.HideRow(5);
            }

            if (!_dialogSettings.EnablePDFExport)
            {
                hiddenRows += tlpFile.HideRow(6);
                hiddenRows += tlpFile.HideRow(7);
            }

            if (!_dialogSettings.EnableAuthorExport)
            {
                hiddenRows += tlpFile.HideRow(8);
            }

            height = height + hiddenRows;
            // Without this the file group would keep its designer height and leave empty space
            // above the tolerance group.
            grpFileInfo.Height = grpFileInfo.Height - hiddenRows;

            this.Size = new System.Drawing.Size(this.Width, this.Height - height);

            FileTypeInfo selectedFile = cmbFileType.SelectedItem as FileTypeInfo;
            // The default template is shown only if it exists and its extension matches the
            // selected type, compared without case, so ".XLSX" matches ".xlsx".
            if (selectedFile.FileType == EnumFileType.Excel)
            {
                if (!string.IsNullOrEmpty(_dialogSettings.DefaultExcelTemplateFile)
                    && System.IO.File.Exists(_dialogSettings.DefaultExcelTemplateFile)
                    && string.Equals(System.IO.Path.GetExtension(_dialogSettings.DefaultExcelTemplateFile), selectedFile.Extension, StringComparison.OrdinalIgnoreCase))
                {
                    txtExcelTemplateFileName.Text = _dialogSettings.DefaultExcelTemplateFile.Trim();
                }
                chkHideWorksheet.Checked = _dialogSettings.DefaultHideWorksheet;
            }
            else
            {
                // The placeholder is not checked by UpdateButtonStatus for non-Excel types, but it
                // is returned as TemplateFileName.
                txtExcelTemplateFileName.Text = "n.a.";
                chkHideWorksheet.Checked = false;
            }

            txtPrefix.Text = _prefix;
            txtSuffix.Text = _suffix;

            if (!string.IsNullOrEmpty(_exportPath))
            {
                // The settings prefix is stripped before it is re-added, so a stored name
                // "TP_plan" with prefix "TP_" and extension ".xlsx" becomes "TP_plan.xlsx" under
                // _exportPath, not "TP_TP_plan.xlsx".
                txtTargetFileName.Text = GetFileName(this._dialogSettings.TargetFileName, selectedFile.Extension, _prefix, _suffix);
            }

            chkCreatePDFTarget.Checked = _dialogSettings.DefaultExportPDF;
            chkCreatePDFSource.Checked = _dialogSettings.DefaultExportPDFSource;
            chkExportAuthorData.Checked = _dialogSettings.DefaultExportAuthorData;

            var testplanType = cmbTestplanTypes.SelectedItem as TestplanType;
            // A testplan type that demands a tolerance class overrides the dialog defaults and
            // selects its own default class.
            if (testplanType.AddToleranceClass)
            {
                chkAddTolerances.Checked = testplanType.AddToleranceClass;
                cmbCommonTolerances.SelectedItem = testplanType.DefaultToleranceClass;
            }
            else
            {
                chkAddTolerances.Checked = _dialogSettings.DefaultAddCommonTolerances;
                if (chkAddTolerances.Checked)
                {
                    if (_dialogSettings.DefaultCustomToleranceActive)
                    {
                        cmbCommonTolerances.SelectedIndex = _customToleranceIndex;
                    }
                    else
                    {
                        // The class is matched by Name. With no match the first item is taken,
                        // which is the custom entry when no common classes exist.
                        var toleranceclass = _commonToleranceSettings.CommonToleranceClasses.FirstOrDefault(c => c.Name == _dialogSettings.DefaultToleranceClass);
                        if (toleranceclass == null)
                        {
                            cmbCommonTolerances.SelectedIndex = 0;
                        }
                        else
                        {
                            cmbCommonTolerances.SelectedItem = toleranceclass;
                        }
                    }
                }
            }

            // Runs last so the Export button reflects the final target and template texts.
            UpdateButtonStatus();

            _onInit = false;
        }

        /// <summary>
        /// Builds a fresh snapshot from the live controls on every read, so it should be read after
        /// the dialog closes with OK.
        /// </summary>
        public ExportOptions ExportOptions
        {
            get
            {
                ExportOptions result = new ExportOptions()
                {
                    ExportPath = _exportPath,
                    FileType = cmbFileType.SelectedItem as FileTypeInfo,
                    TargetFileName = txtTargetFileName.Text,
                    TemplateFileName = txtExcelTemplateFileName.Text,
                    HideWorksheet = chkHideWorksheet.Checked,
                    CreatePDF = chkCreatePDFTarget.Checked,
                    CreatePDFSource = chkCreatePDFSource.Checked,
                    ExportAuthorData = chkExportAuthorData.Checked,
                    Prefix = txtPrefix.Text,
                    Suffix = txtSuffix.Text,
                    TestplanType = cmbTestplanTypes.SelectedItem as TestplanType,
                    ExportHeader = _exportHeader,
                    AddCommonTolerances = chkAddTolerances.Checked
                };

                // With the check box off nothing is selected, the index is -1, and ToleranceClass
                // ends up null.
                if (cmbCommonTolerances.SelectedIndex == _customToleranceIndex)
                {
                    result.UseCustomTolerance = true;
                    result.CustomToleranceAngle = ctAngle.CustomTolerance;
                    result.CustomToleranceChamfer = ctChamfer.CustomTolerance;
                    result.CustomToleranceLength = ctLength.CustomTolerance;
                }
                else
                {
                    result.ToleranceClass = cmbCommonTolerances.SelectedItem as ClassDefinition;
                }

                return result;
            }
        }

        /// <summary>
        /// Unlike Init, a type without a tolerance class clears the check box and the selection
        /// instead of applying the dialog defaults.
        /// </summary>
        private void TestplanTypes_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (_onInit)
            {
                return;
            }

            var testplanType = cmbTestplanTypes.SelectedItem as TestplanType;
            if (testplanType.AddToleranceClass)
            {
                chkAddTolerances.Checked = testplanType.AddToleranceClass;
                cmbCommonTolerances.SelectedItem = testplanType.DefaultToleranceClass;
            }
            else
            {
                chkAddTolerances.Checked = false;
                cmbCommonTolerances.SelectedItem = null;
            }
        }

        /// <summary>
        /// Switching type keeps the target's base name and swaps its extension.
        /// "C:\Exports\plan.xlsx" with ".pdf" becomes "plan.pdf" combined with _exportPath. Any
        /// folder in the box text is dropped.
        /// </summary>
        private void FileType_SelectedIndexChanged(object sender, EventArgs e)
        {
            FileTypeInfo selectedFile = cmbFileType.SelectedItem as FileTypeInfo;

            if (selectedFile.FileType == EnumFileType.Excel)
            {
                // Cleared first, so an invalid default leaves the box empty and UpdateButtonStatus
                // disables Export until a template is chosen.
                txtExcelTemplateFileName.Text = "";
                if (!string.IsNullOrEmpty(_excelTemplateFile)
                    && System.IO.File.Exists(_excelTemplateFile)
                    && string.Equals(System.IO.Path.GetExtension(_excelTemplateFile), selectedFile.Extension, StringComparison.OrdinalIgnoreCase)
                    )
                {
                    txtExcelTemplateFileName.Text = _excelTemplateFile;
                }
                txtExcelTemplateFileName.Enabled = true;
                chkHideWorksheet.Enabled = true;
            }
            else
            {
                // Hide-worksheet is unchecked as well as disabled, so ExportOptions never reports
                // it for non-Excel output.
                txtExcelTemplateFileName.Text = "n.a.";
                txtExcelTemplateFileName.Enabled = false;
                chkHideWorksheet.Enabled = false;
                chkHideWorksheet.Checked = false;
            }

            //Update existing target filename to have the new selected fileending
            txtTargetFileName.Text = GetFileName(System.IO.Path.GetFileNameWithoutExtension(txtTargetFileName.Text), selectedFile.Extension, txtPrefix.Text, txtSuffix.Text);


            UpdateButtonStatus();
        }

        /// <summary>
        /// The three custom editors are editable only while the appended custom entry is selected.
        /// </summary>
        private void CommonTolerances_SelectedIndexChanged(object sender, EventArgs e)
        {
            ctAngle.Enabled = cmbCommonTolerances.SelectedIndex == _customToleranceIndex;
            ctChamfer.Enabled = cmbCommonTolerances.SelectedIndex == _customToleranceIndex;
            ctLength.Enabled = cmbCommonTolerances.SelectedIndex == _customToleranceIndex;
        }

        private void TargetFile_ButtonClick(object sender, ButtonPressedEventArgs e)
        {
            FileTypeInfo selectedFile = cmbFileType.SelectedItem as FileTypeInfo;

            var SaveFileDialog1 = new SaveFileDialog();
            // The filter comes from the selected file type, so the dialog offers that type's
            // extension.
            SaveFileDialog1.Filter = selectedFile.FileFilter;

            SaveFileDialog1.FileName = Path.GetFileName(txtTargetFileName.Text);

            //https://docs.microsoft.com/de-de/dotnet/api/system.windows.forms.filedialog.addextension
            SaveFileDialog1.AddExtension = true;

            if (!string.IsNullOrEmpty(_exportPath) && System.IO.Directory.Exists(_exportPath))
            {
                SaveFileDialog1.InitialDirectory = _exportPath;
            }

            if (SaveFileDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                string targetFileName = System.IO.Path.GetFileNameWithoutExtension(SaveFileDialog1.FileName);
                string extension = System.IO.Path.GetExtension(SaveFileDialog1.FileName);
                // The picked folder becomes the new export path that GetFileName uses from now on.
                _exportPath = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName);

                // The extension is taken from the picked name rather than the file type, and the
                // current prefix and suffix are re-applied to the base name.
                txtTargetFileName.Text = GetFileName(targetFileName, extension, txtPrefix.Text, txtSuffix.Text);
            }

            // Runs whether or not the dialog was confirmed.
            UpdateButtonStatus();
        }

        private void ExcelTemplate_ButtonClick(object sender, ButtonPressedEventArgs e)
        {
            FileTypeInfo selectedFile = cmbFileType.SelectedItem as FileTypeInfo;

            var OpenFileDialog1 = new OpenFileDialog();
            OpenFileDialog1.Title = Resources.frmExport_SelectExcelTemplate;

            OpenFileDialog1.Filter = selectedFile.FileFilter;


            if (!string.IsNullOrEmpty(_excelTemplatePath) && System.IO.Directory.Exists(_excelTemplatePath))
            {
                OpenFileDialog1.InitialDirectory = _excelTemplatePath;
            }

            if (OpenFileDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                string excelTemplateFile = OpenFileDialog1.FileName;
                // Only the browse folder and the box text change; _excelTemplateFile keeps the
                // default that a later file type switch restores.
                _excelTemplatePath = System.IO.Path.GetDirectoryName(excelTemplateFile);

                txtExcelTemplateFileName.Text = excelTemplateFile;
            }

            UpdateButtonStatus();
        }

        private void Cancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            Close();
        }

        /// <summary>
        /// Closing with OK is the signal for the caller to read ExportOptions.
        /// </summary>
        private void Export_Click(object sender, EventArgs e)
        {
            this.DialogResult = System.Windows.Forms.DialogResult.OK;
            Close();
        }

        private void AddTolerances_CheckChanged(object sender, EventArgs e)
        {
            // With no selection, index 0 is chosen; when the class list is empty that index is the
            // custom entry.
            if (chkAddTolerances.Checked)
            {
                cmbCommonTolerances.Enabled = true;
                if (cmbCommonTolerances.SelectedItem == null)
                {
                    //Select first toleranceclass per default
                    cmbCommonTolerances.SelectedIndex = 0;
                }
            }
            else
            {
                // Clearing the selection also raises CommonTolerances_SelectedIndexChanged, which
                // disables the custom editors.
                cmbCommonTolerances.Enabled = false;
                cmbCommonTolerances.SelectedItem = null;
            }
        }

        /// <summary>
        /// GetFileName runs while _prefix still holds the old value, so that value is stripped
        /// before the new one is added. Typing "QA" over "plan": "Q" gives "Qplan", then "QA"
        /// strips "Q" and gives "QAplan".
        /// </summary>
        private void Prefix_TextChanged(object sender, EventArgs e)
        {
            txtTargetFileName.Text = GetFileName(System.IO.Path.GetFileNameWithoutExtension(txtTargetFileName.Text), System.IO.Path.GetExtension(txtTargetFileName.Text), txtPrefix.Text, txtSuffix.Text);
            _prefix = txtPrefix.Text;
        }

        /// <summary>
        /// Works like Prefix_TextChanged. The suffix goes before the extension, so suffix "_v2"
        /// turns "plan.xlsx" into "plan_v2.xlsx".
        /// </summary>
        private void Suffix_TextChanged(object sender, EventArgs e)
        {
            txtTargetFileName.Text = GetFileName(System.IO.Path.GetFileNameWithoutExtension(txtTargetFileName.Text), System.IO.Path.GetExtension(txtTargetFileName.Text), txtPrefix.Text, txtSuffix.Text);
            _suffix = txtSuffix.Text;
        }

        /// <summary>
        /// Export needs a non-blank target name, and for Excel also a non-blank template; the
        /// "n.a." placeholder is never set for Excel.
        /// </summary>
        private void UpdateButtonStatus()
        {
            FileTypeInfo selectedFile = cmbFileType.SelectedItem as FileTypeInfo;

            btnExport.Enabled = !string.IsNullOrWhiteSpace(txtTargetFileName.Text);

            if (selectedFile.FileType == EnumFileType.Excel)
            {
                btnExport.Enabled = btnExport.Enabled && !string.IsNullOrWhiteSpace(txtExcelTemplateFileName.Text);
            }
        }

        /// <summary>
        /// filename is a base name without folder or extension, and extension includes its dot.
        /// prefix and suffix are the new values, while the fields hold the ones to strip. An empty
        /// name returns "" without a folder.
        /// </summary>
        private string GetFileName(string filename, string extension, string prefix, string suffix)
        {
            if (string.IsNullOrEmpty(filename))
            {
                return "";
            }
            string targetFile = filename;
            // Stripping ignores case and uses the stored prefix length: "tp_plan" with stored
            // "TP_" becomes "plan". Whitespace-only values are neither stripped nor added.
            if (!string.IsNullOrWhiteSpace(_prefix))
            {
                if (targetFile.ToUpperInvariant().StartsWith(_prefix.ToUpperInvariant()))
                {
                    targetFile = targetFile.Substring(_prefix.Length, targetFile.Length - _prefix.Length);
                }
            }
            if (!string.IsNullOrWhiteSpace(_suffix))
            {
                if (targetFile.ToUpperInvariant().EndsWith(_suffix.ToUpperInvariant()))
                {
                    targetFile = targetFile.Substring(0, targetFile.Length - _suffix.Length);
                }
            }

            if (!string.IsNullOrWhiteSpace(prefix))
            {
                targetFile = prefix + targetFile;
            }

            if (!string.IsNullOrWhiteSpace(suffix))
            {
                targetFile = targetFile + suffix;
            }

            // The extension is appended after the suffix, so the suffix stays part of the base
            // name on the next rebuild.
            targetFile = targetFile + extension;

            // The folder always comes from _exportPath, never from the incoming name.
            targetFile = System.IO.Path.Combine(_exportPath, targetFile);

            return targetFile;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The tlpFile and tlpMain cell positions set here must match the HideRow indexes in Init.
        /// The target and template edits are read-only and the combos block typing, so those values
        /// change only through code, the list or the browse dialogs.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmExportOptions));
            this.cmbCommonTolerances = new DevExpress.XtraEditors.ComboBoxEdit();
            this.lblCustomToleranceLength = new DevExpress.XtraEditors.LabelControl();
            this.lblCustomToleranceChamfer = new DevExpress.XtraEditors.LabelControl();
            this.lblCustomToleranceAngle = new DevExpress.XtraEditors.LabelControl();
            this.lblFileType = new DevExpress.XtraEditors.LabelControl();
            this.lblFileName = new DevExpress.XtraEditors.LabelControl();
            this.lblExcelTemplateFileName = new DevExpress.XtraEditors.LabelControl();
            this.cmbFileType = new DevExpress.XtraEditors.ComboBoxEdit();
            this.txtTargetFileName = new DevExpress.XtraEditors.ButtonEdit();
            this.txtExcelTemplateFileName = new DevExpress.XtraEditors.ButtonEdit();
            this.Label1 = new DevExpress.XtraEditors.LabelControl();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.chkHideWorksheet = new DevExpress.XtraEditors.CheckEdit();
            this.lblPrefix = new DevExpress.XtraEditors.LabelControl();
            this.txtPrefix = new DevExpress.XtraEditors.TextEdit();
            this.chkCreatePDFTarget = new DevExpress.XtraEditors.CheckEdit();
            this.lblCreatePDFSource = new DevExpress.XtraEditors.LabelControl();
            this.chkAddTolerances = new DevExpress.XtraEditors.CheckEdit();
            this.btnExport = new DevExpress.XtraEditors.SimpleButton();
            this.grpTestplanType = new DevExpress.XtraEditors.GroupControl();
            this.TableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.lblTestplanType = new DevExpress.XtraEditors.LabelControl();
            this.cmbTestplanTypes = new DevExpress.XtraEditors.ComboBoxEdit();
            this.lblCreatePDFTarget = new DevExpress.XtraEditors.LabelControl();
            this.chkCreatePDFSource = new DevExpress.XtraEditors.CheckEdit();
            this.lblAddTolerances = new DevExpress.XtraEditors.LabelControl();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblToleranceClass = new DevExpress.XtraEditors.LabelControl();
            this.ctLength = new uctCustomTolerance();
            this.ctChamfer = new uctCustomTolerance();
            this.ctAngle = new uctCustomTolerance();
            this.grpCommonTolerances = new DevExpress.XtraEditors.GroupControl();
            this.lblExportAuthorData = new DevExpress.XtraEditors.LabelControl();
            this.chkExportAuthorData = new DevExpress.XtraEditors.CheckEdit();
            this.txtSuffix = new DevExpress.XtraEditors.TextEdit();
            this.tlpFile = new System.Windows.Forms.TableLayoutPanel();
            this.grpFileInfo = new DevExpress.XtraEditors.GroupControl();
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCommonTolerances.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbFileType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTargetFileName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtExcelTemplateFileName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkHideWorksheet.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPrefix.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCreatePDFTarget.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAddTolerances.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpTestplanType)).BeginInit();
            this.grpTestplanType.SuspendLayout();
            this.TableLayoutPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestplanTypes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCreatePDFSource.Properties)).BeginInit();
            this.TableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpCommonTolerances)).BeginInit();
            this.grpCommonTolerances.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkExportAuthorData.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSuffix.Properties)).BeginInit();
            this.tlpFile.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpFileInfo)).BeginInit();
            this.grpFileInfo.SuspendLayout();
            this.tlpMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // cmbCommonTolerances
            // 
            resources.ApplyResources(this.cmbCommonTolerances, "cmbCommonTolerances");
            this.cmbCommonTolerances.Name = "cmbCommonTolerances";
            this.cmbCommonTolerances.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbCommonTolerances.Properties.Buttons"))))});
            this.cmbCommonTolerances.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // lblCustomToleranceLength
            // 
            this.lblCustomToleranceLength.Appearance.Options.UseTextOptions = true;
            this.lblCustomToleranceLength.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center;
            resources.ApplyResources(this.lblCustomToleranceLength, "lblCustomToleranceLength");
            this.lblCustomToleranceLength.Name = "lblCustomToleranceLength";
            // 
            // lblCustomToleranceChamfer
            // 
            resources.ApplyResources(this.lblCustomToleranceChamfer, "lblCustomToleranceChamfer");
            this.lblCustomToleranceChamfer.Name = "lblCustomToleranceChamfer";
            // 
            // lblCustomToleranceAngle
            // 
            resources.ApplyResources(this.lblCustomToleranceAngle, "lblCustomToleranceAngle");
            this.lblCustomToleranceAngle.Name = "lblCustomToleranceAngle";
            // 
            // lblFileType
            // 
            resources.ApplyResources(this.lblFileType, "lblFileType");
            this.lblFileType.Name = "lblFileType";
            // 
            // lblFileName
            // 
            resources.ApplyResources(this.lblFileName, "lblFileName");
            this.lblFileName.Name = "lblFileName";
            // 
            // lblExcelTemplateFileName
            // 
            resources.ApplyResources(this.lblExcelTemplateFileName, "lblExcelTemplateFileName");
            this.lblExcelTemplateFileName.Name = "lblExcelTemplateFileName";
            // 
            // cmbFileType
            // 
            this.tlpFile.SetColumnSpan(this.cmbFileType, 2);
            resources.ApplyResources(this.cmbFileType, "cmbFileType");
            this.cmbFileType.Name = "cmbFileType";
            this.cmbFileType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbFileType.Properties.Buttons"))))});
            this.cmbFileType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // txtTargetFileName
            // 
            this.tlpFile.SetColumnSpan(this.txtTargetFileName, 2);
            resources.ApplyResources(this.txtTargetFileName, "txtTargetFileName");
            this.txtTargetFileName.Name = "txtTargetFileName";
            this.txtTargetFileName.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
            this.txtTargetFileName.Properties.ReadOnly = true;
            // 
            // txtExcelTemplateFileName
            // 
            this.tlpFile.SetColumnSpan(this.txtExcelTemplateFileName, 2);
            resources.ApplyResources(this.txtExcelTemplateFileName, "txtExcelTemplateFileName");
            this.txtExcelTemplateFileName.Name = "txtExcelTemplateFileName";
            this.txtExcelTemplateFileName.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
            this.txtExcelTemplateFileName.Properties.ReadOnly = true;
            // 
            // Label1
            // 
            resources.ApplyResources(this.Label1, "Label1");
            this.Label1.Name = "Label1";
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            // 
            // chkHideWorksheet
            // 
            resources.ApplyResources(this.chkHideWorksheet, "chkHideWorksheet");
            this.tlpFile.SetColumnSpan(this.chkHideWorksheet, 2);
            this.chkHideWorksheet.Name = "chkHideWorksheet";
            // 
            // lblPrefix
            // 
            resources.ApplyResources(this.lblPrefix, "lblPrefix");
            this.lblPrefix.Name = "lblPrefix";
            // 
            // txtPrefix
            // 
            resources.ApplyResources(this.txtPrefix, "txtPrefix");
            this.txtPrefix.Name = "txtPrefix";
            // 
            // chkCreatePDFTarget
            // 
            resources.ApplyResources(this.chkCreatePDFTarget, "chkCreatePDFTarget");
            this.tlpFile.SetColumnSpan(this.chkCreatePDFTarget, 2);
            this.chkCreatePDFTarget.Name = "chkCreatePDFTarget";
            // 
            // lblCreatePDFSource
            // 
            resources.ApplyResources(this.lblCreatePDFSource, "lblCreatePDFSource");
            this.lblCreatePDFSource.Name = "lblCreatePDFSource";
            // 
            // chkAddTolerances
            // 
            resources.ApplyResources(this.chkAddTolerances, "chkAddTolerances");
            this.chkAddTolerances.Name = "chkAddTolerances";
            // 
            // btnExport
            // 
            resources.ApplyResources(this.btnExport, "btnExport");
            this.btnExport.Name = "btnExport";
            // 
            // grpTestplanType
            // 
            this.tlpMain.SetColumnSpan(this.grpTestplanType, 2);
            this.grpTestplanType.Controls.Add(this.TableLayoutPanel2);
            resources.ApplyResources(this.grpTestplanType, "grpTestplanType");
            this.grpTestplanType.Name = "grpTestplanType";
            // 
            // TableLayoutPanel2
            // 
            resources.ApplyResources(this.TableLayoutPanel2, "TableLayoutPanel2");
            this.TableLayoutPanel2.Controls.Add(this.lblTestplanType, 1, 1);
            this.TableLayoutPanel2.Controls.Add(this.cmbTestplanTypes, 2, 1);
            this.TableLayoutPanel2.Name = "TableLayoutPanel2";
            // 
            // lblTestplanType
            // 
            resources.ApplyResources(this.lblTestplanType, "lblTestplanType");
            this.lblTestplanType.Name = "lblTestplanType";
            // 
            // cmbTestplanTypes
            // 
            resources.ApplyResources(this.cmbTestplanTypes, "cmbTestplanTypes");
            this.cmbTestplanTypes.Name = "cmbTestplanTypes";
            this.cmbTestplanTypes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("cmbTestplanTypes.Properties.Buttons"))))});
            this.cmbTestplanTypes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // lblCreatePDFTarget
            // 
            resources.ApplyResources(this.lblCreatePDFTarget, "lblCreatePDFTarget");
            this.lblCreatePDFTarget.Name = "lblCreatePDFTarget";
            // 
            // chkCreatePDFSource
            // 
            resources.ApplyResources(this.chkCreatePDFSource, "chkCreatePDFSource");
            this.tlpFile.SetColumnSpan(this.chkCreatePDFSource, 2);
            this.chkCreatePDFSource.Name = "chkCreatePDFSource";
            // 
            // lblAddTolerances
            // 
            resources.ApplyResources(this.lblAddTolerances, "lblAddTolerances");
            this.lblAddTolerances.Name = "lblAddTolerances";
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.lblAddTolerances, 1, 1);
            this.TableLayoutPanel1.Controls.Add(this.lblToleranceClass, 1, 2);
            this.TableLayoutPanel1.Controls.Add(this.cmbCommonTolerances, 2, 2);
            this.TableLayoutPanel1.Controls.Add(this.chkAddTolerances, 2, 1);
            this.TableLayoutPanel1.Controls.Add(this.lblCustomToleranceLength, 1, 3);
            this.TableLayoutPanel1.Controls.Add(this.lblCustomToleranceChamfer, 1, 4);
            this.TableLayoutPanel1.Controls.Add(this.lblCustomToleranceAngle, 1, 5);
            this.TableLayoutPanel1.Controls.Add(this.ctLength, 2, 3);
            this.TableLayoutPanel1.Controls.Add(this.ctChamfer, 2, 4);
            this.TableLayoutPanel1.Controls.Add(this.ctAngle, 2, 5);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // lblToleranceClass
            // 
            resources.ApplyResources(this.lblToleranceClass, "lblToleranceClass");
            this.lblToleranceClass.Name = "lblToleranceClass";
            // 
            // ctLength
            // 
            resources.ApplyResources(this.ctLength, "ctLength");
            this.ctLength.Name = "ctLength";
            // 
            // ctChamfer
            // 
            resources.ApplyResources(this.ctChamfer, "ctChamfer");
            this.ctChamfer.Name = "ctChamfer";
            // 
            // ctAngle
            // 
            resources.ApplyResources(this.ctAngle, "ctAngle");
            this.ctAngle.Name = "ctAngle";
            // 
            // grpCommonTolerances
            // 
            this.tlpMain.SetColumnSpan(this.grpCommonTolerances, 2);
            this.grpCommonTolerances.Controls.Add(this.TableLayoutPanel1);
            resources.ApplyResources(this.grpCommonTolerances, "grpCommonTolerances");
            this.grpCommonTolerances.Name = "grpCommonTolerances";
            // 
            // lblExportAuthorData
            // 
            resources.ApplyResources(this.lblExportAuthorData, "lblExportAuthorData");
            this.lblExportAuthorData.Name = "lblExportAuthorData";
            // 
            // chkExportAuthorData
            // 
            resources.ApplyResources(this.chkExportAuthorData, "chkExportAuthorData");
            this.tlpFile.SetColumnSpan(this.chkExportAuthorData, 2);
            this.chkExportAuthorData.Name = "chkExportAuthorData";
            // 
            // txtSuffix
            // 
            resources.ApplyResources(this.txtSuffix, "txtSuffix");
            this.txtSuffix.Name = "txtSuffix";
            // 
            // tlpFile
            // 
            resources.ApplyResources(this.tlpFile, "tlpFile");
            this.tlpFile.Controls.Add(this.lblFileType, 1, 1);
            this.tlpFile.Controls.Add(this.lblFileName, 1, 3);
            this.tlpFile.Controls.Add(this.lblExcelTemplateFileName, 1, 4);
            this.tlpFile.Controls.Add(this.cmbFileType, 2, 1);
            this.tlpFile.Controls.Add(this.txtTargetFileName, 2, 3);
            this.tlpFile.Controls.Add(this.txtExcelTemplateFileName, 2, 4);
            this.tlpFile.Controls.Add(this.Label1, 1, 5);
            this.tlpFile.Controls.Add(this.chkHideWorksheet, 2, 5);
            this.tlpFile.Controls.Add(this.lblPrefix, 1, 2);
            this.tlpFile.Controls.Add(this.txtPrefix, 2, 2);
            this.tlpFile.Controls.Add(this.lblCreatePDFTarget, 1, 6);
            this.tlpFile.Controls.Add(this.chkCreatePDFTarget, 2, 6);
            this.tlpFile.Controls.Add(this.lblCreatePDFSource, 1, 7);
            this.tlpFile.Controls.Add(this.chkCreatePDFSource, 2, 7);
            this.tlpFile.Controls.Add(this.lblExportAuthorData, 1, 8);
            this.tlpFile.Controls.Add(this.chkExportAuthorData, 2, 8);
            this.tlpFile.Controls.Add(this.txtSuffix, 3, 2);
            this.tlpFile.Name = "tlpFile";
            // 
            // grpFileInfo
            // 
            this.tlpMain.SetColumnSpan(this.grpFileInfo, 2);
            this.grpFileInfo.Controls.Add(this.tlpFile);
            resources.ApplyResources(this.grpFileInfo, "grpFileInfo");
            this.grpFileInfo.Name = "grpFileInfo";
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.grpFileInfo, 1, 2);
            this.tlpMain.Controls.Add(this.grpCommonTolerances, 1, 3);
            this.tlpMain.Controls.Add(this.btnCancel, 2, 4);
            this.tlpMain.Controls.Add(this.btnExport, 1, 4);
            this.tlpMain.Controls.Add(this.grpTestplanType, 1, 1);
            this.tlpMain.Name = "tlpMain";
            // 
            // frmExportOptions
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tlpMain);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmExportOptions";
            ((System.ComponentModel.ISupportInitialize)(this.cmbCommonTolerances.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbFileType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTargetFileName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtExcelTemplateFileName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkHideWorksheet.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPrefix.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCreatePDFTarget.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAddTolerances.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpTestplanType)).EndInit();
            this.grpTestplanType.ResumeLayout(false);
            this.TableLayoutPanel2.ResumeLayout(false);
            this.TableLayoutPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestplanTypes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCreatePDFSource.Properties)).EndInit();
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpCommonTolerances)).EndInit();
            this.grpCommonTolerances.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.chkExportAuthorData.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSuffix.Properties)).EndInit();
            this.tlpFile.ResumeLayout(false);
            this.tlpFile.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpFileInfo)).EndInit();
            this.grpFileInfo.ResumeLayout(false);
            this.tlpMain.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
