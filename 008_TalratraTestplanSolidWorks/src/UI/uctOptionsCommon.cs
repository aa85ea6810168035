/*
 * Options page for common settings: the common settings path, the refresh-stamp-data flag and the
 * list of file properties shown in the grid. Init must run first; it takes the handler as a
 * MainSettingsHandler, reads the current values and binds the grid straight to the handler's
 * property list, so Add, Edit and Delete change that list in memory at once. Admin mode, set
 * through ChangeAdminMode, gates the buttons and the checkbox, and Save writes the property list
 * and flag only while it is on. Before each Add or Edit dialog, the Used flag of every available
 * property source is refreshed against the configured keys.
 */
using DevExpress.XtraEditors;
using SolidWorks.Interop.sldworks;
using System;
using System.Windows.Forms;
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.Options;
using Talratra.Testplan.SolidWorks.Settings;
using Talratra.Testplan.SolidWorks.Properties;
using System.Linq;
using System.Collections.Generic;
using Talratra.Testplan.SolidWorks.FileProperties.UI;
using Talratra.Testplan.SolidWorks.FileProperties.Settings;
using System.Runtime.InteropServices;
using System.ComponentModel;

namespace Talratra.Testplan.SolidWorks.UI
{
    [ComVisible(false)]
    public partial class uctOptionsCommon : XtraUserControl, IOptionsControl
    {
        MainSettingsHandler _mainSettingsHandler;
        /// <summary>
        /// Path as loaded in Init, kept so Save can tell whether the user changed it and pass the
        /// old value on.
        /// </summary>
        string _originalSettingsPath;
        ISldWorks _swxApplication;
        /// <summary>
        /// Admin mode starts off and is turned on or off only by ChangeAdminMode.
        /// </summary>
        bool _isAdminModeActive = false;
        /// <summary>
        /// Property sources from the open document, loaded in Init; empty until then, which keeps
        /// btnAdd disabled.
        /// </summary>
        List<PropertySourceInfo> _propertyList = new List<PropertySourceInfo>();

        public uctOptionsCommon(ISldWorks swxApplication)
        {
            _swxApplication = swxApplication;
            // The application reference is stored first; Init later uses it to read the property
            // sources.
            InitializeComponent();
            btnAdd.Click += BtnAdd_Click;
            btnEdit.Click += BtnEdit_Click;
            btnDelete.Click += BtnDelete_Click;
            this.Dock = DockStyle.Fill;
            gridView.FocusedRowChanged += GridView_FocusedRowChanged;
        }

        public event SettingsChangedHandler SettingsChanged;

        public string DisplayName
        {
            get
            {
                return Resources.FormOptions_Navigation_Common;
            }
        }

        public bool RestartRequired
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// False, so the page waits for an explicit Save call instead of saving on every edit.
        /// </summary>
        public bool SaveOnChange => false;

        public void Init(ISettingsHandler SettingsHandler)
        {
            // Store the original settings for comparison
            _mainSettingsHandler = SettingsHandler as MainSettingsHandler;
            // Reading CommonSettings here depends on the handler being a MainSettingsHandler.
            _originalSettingsPath = _mainSettingsHandler.CommonSettings.CommonSettingsPath;
            piSettingsPath.Path = _originalSettingsPath;

            _propertyList = FilePropertyHandler.GetPropertySourceList(_swxApplication);
            // The grid shows the live settings list, not a copy, so later Add, Edit and Delete on
            // that list appear after a refresh.
            gridControl.DataSource = _mainSettingsHandler.FilePropertySettings.Properties;

            // Update data on change
            chkUpdateDataOnRefresh.Checked = _mainSettingsHandler.RefreshStampData;

            // Enable buttons
            EnableButtons();

        }

        /// <summary>
        /// Outside admin mode the in-memory property edits and the checkbox value are not passed on
        /// here. A changed path is saved in either mode.
        /// </summary>
        public void Save()
        {
            // Save file properties from the stamp
            if (_isAdminModeActive)
            {
                _mainSettingsHandler.RefreshStampData = chkUpdateDataOnRefresh.Checked;
                _mainSettingsHandler.FilePropertySettings.Save();
            }

            // Save common settings

            if (!String.Equals(_originalSettingsPath, piSettingsPath.Path))
            {
                _mainSettingsHandler.CommonSettings.CommonSettingsPath = piSettingsPath.Path;

                // Receives both the old and the new path, after the CommonSettingsPath property
                // has been set to the new one.
                _mainSettingsHandler.UpdateCommonSettingsPath(_originalSettingsPath, piSettingsPath.Path);
            }

        }

        void UpdatePropertyList()
        {
            var usedPropertyList = _mainSettingsHandler.FilePropertySettings.Properties;

            foreach (PropertySourceInfo tmpPropertySource in _propertyList)
            {
                // A source counts as used only if exactly one configured property has its key; no
                // match or a duplicated key leaves it unused.
                tmpPropertySource.Used = usedPropertyList.Where(s => s.Key == tmpPropertySource.Key).Count() == 1;
            }
        }

        private void GridView_FocusedRowChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs e)
        {
            EnableButtons();
        }

        private void BtnAdd_Click(object sender, EventArgs e)
        {
            // Get list of properties
            UpdatePropertyList();

            // No file or object is open -> abort
            if (!_propertyList.Any())
            {
                XtraMessageBox.Show(Resources.Msg_ExportPropertiesNoFile, Resources.Message_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            // all properties are used -> abort
            if(!_propertyList.Any(s => !s.Used))
            {
                XtraMessageBox.Show(Resources.Msg_ExportPropertiesAllUsed, Resources.Message_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            // Edit and add property
            frmProperty tmpForm = new frmProperty(_mainSettingsHandler.FormSettings);
            tmpForm.Init(_propertyList, _mainSettingsHandler.FilePropertySettings.Properties);
            // The new property is appended only when the dialog returns OK; cancelling leaves the
            // list untouched.
            if(tmpForm.ShowDialog() == DialogResult.OK)
            {
                FilePropertyInfo tmpProperty = new FilePropertyInfo()
                {
                    Name = tmpForm.PropertyName,
                    PropertySet = tmpForm.PropertySet,
                    Source = tmpForm.Source,
                    Key = tmpForm.Key,
                    Index = tmpForm.Index,
                };
                _mainSettingsHandler.FilePropertySettings.Properties.Add(tmpProperty);
                gridControl.RefreshDataSource();
                // Focuses the appended row; with five rows the handle is 4.
                gridView.FocusedRowHandle = gridView.RowCount - 1;
            }
        }

        private void BtnEdit_Click(object sender, EventArgs e)
        {
            // EnableButtons only enables this button when a row is selected, so index 0 exists
            // when it is clicked.
            int tmpRow = gridView.GetSelectedRows()[0];
            FilePropertyInfo tmpProperty = gridView.GetRow(tmpRow) as FilePropertyInfo;

            UpdatePropertyList();

            // Edit property
            frmProperty tmpForm = new frmProperty(_mainSettingsHandler.FormSettings);
            tmpForm.Init(_propertyList, _mainSettingsHandler.FilePropertySettings.Properties, tmpProperty);
            if (tmpForm.ShowDialog() == DialogResult.OK)
            {
                // The same object sits in the bound list, so setting its fields updates the
                // settings directly; RefreshRow only redraws that row.
                tmpProperty.Name = tmpForm.PropertyName;
                tmpProperty.PropertySet = tmpForm.PropertySet;
                tmpProperty.Source = tmpForm.Source;
                tmpProperty.Key = tmpForm.Key;
                tmpProperty.Index = tmpForm.Index;

                gridView.RefreshRow(tmpRow);
            }
        }

        private void BtnDelete_Click(object sender, EventArgs e)
        {
            int tmpRow = gridView.GetSelectedRows()[0];
            FilePropertyInfo tmpProperty = gridView.GetRow(tmpRow) as FilePropertyInfo;

            DialogResult tmpResult = XtraMessageBox.Show(Resources.Msg_DeleteProperty, Resources.Message_Title_Question, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            if (tmpResult == DialogResult.Yes)
            {
                _mainSettingsHandler.FilePropertySettings.Properties.Remove(tmpProperty);
                gridControl.RefreshDataSource();

                // Focus moves to the row above the deleted one, e.g. deleting row 3 focuses row 2.
                // Deleting row 0 leaves focus to the grid.
                if (tmpRow > 0)
                {
                    gridView.FocusedRowHandle = tmpRow - 1;
                }
                // Called explicitly because the focused row may not change after a delete, for
                // example when row 0 is removed.
                EnableButtons();
            }
        }

        private void GridView_FocusedRowObjectChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedRowObjectChangedEventArgs e)
        {
            EnableButtons();
        }

        public void ChangeAdminMode(bool enabled)
        {
            // Admin mode follows the value passed in.
            _isAdminModeActive = enabled;
            // The checkbox is only editable in admin mode, matching Save, which reads it only in
            // that mode.
            chkUpdateDataOnRefresh.Enabled = _isAdminModeActive;
            EnableButtons();
        }

        void EnableButtons()
        {
            // Both operands of & are always evaluated. Add needs admin mode and at least one
            // property source; Edit and Delete need admin mode and a selected row.
            btnAdd.Enabled = _isAdminModeActive & _propertyList.Count > 0;
            btnDelete.Enabled = _isAdminModeActive & gridView.SelectedRowsCount > 0;
            btnEdit.Enabled = _isAdminModeActive & gridView.SelectedRowsCount > 0;
        }

        public void NotifySettingsChanged(EnumOptionChangedSource source)
        {
            // not used
        }

        public void OnDisplayed()
        {
            // not used
        }
    }
}
