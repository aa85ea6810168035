/*
 * Dialog for adding or editing one exported file property. Init fills the property-set and source
 * combo boxes and, for an existing entry, loads its values. The button on the name editor opens
 * frmSelectPropertySource, and the chosen source fills the name, set, source and key editors.
 * After ShowDialog returns OK, the caller reads the result through the getter properties. OK stays
 * disabled until a property name is present.
 */
using Talratra.Settings.Forms;
using Talratra.Testplan.SolidWorks.FileProperties.Settings;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Talratra.Testplan.SolidWorks.FileProperties.UI
{
    /// <summary>
    /// Dialog to add or edit properties
    /// </summary>
    [ComVisible(false)]
    public partial class frmProperty : XtraFormExt
    {
        /// <summary>
        /// _propertySourceList is passed to the selection dialog, _exportPropertyList is searched
        /// for a free row index, and _exportProperty stays null when a new entry is being added.
        /// </summary>
        List<PropertySourceInfo> _propertySourceList;
        List<FilePropertyInfo> _exportPropertyList;
        FilePropertyInfo _exportProperty;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="formSettings"></param>
        public frmProperty(Talratra.Settings.Forms.SettingsHandler formSettings)
        {
            _formSettingsHandler = formSettings;
            WINDOWNAME = "FormFileProperty";
            InitializeComponent();
            Icon = Properties.Resources.logo;

            btnEditPropertyName.ButtonClick += BtnEditPropertyName_ButtonClick;
            btnOK.Click += BtnOK_Click;
            btnCancel.Click += BtnCancel_Click;
        }

        /// <summary>
        /// Initialize dialog
        /// </summary>
        /// <param name="propertySourceList">List with predefined properties</param>
        /// <param name="exportPropertyList">List with exported properties</param>
        public void Init(List<PropertySourceInfo> propertySourceList, List<FilePropertyInfo> exportPropertyList)
        {
            _propertySourceList = propertySourceList;
            _exportPropertyList = exportPropertyList;

            // Each call appends the items again, so Init should run only once per dialog. The
            // three-argument overload already calls this one, so a caller must not call both.
            cmbPropertySet.Properties.Items.AddRange(PropertySetDefinition.GetList());
            cmbPropertySource.Properties.Items.AddRange(PropertySource.GetList());

            EnableButtons();
        }

        /// <summary>
        /// Initialize dialof with exisiting property
        /// </summary>
        /// <param name="propertySourceList">List with predefined properties</param>
        /// <param name="exportPropertyList">List with exported properties</param>
        /// <param name="exportProperty">File property</param>
        public void Init(List<PropertySourceInfo> propertySourceList, List<FilePropertyInfo> exportPropertyList, FilePropertyInfo exportProperty)
        {
            // The combo items are added first, so the entry's set and source can then be selected
            // from them. exportProperty must not be null, because it is dereferenced right below.
            Init(propertySourceList, exportPropertyList);
            _exportProperty = exportProperty;

            btnEditPropertyName.Text = _exportProperty.Name;
            cmbPropertySet.SelectedItem = _exportProperty.PropertySet;
            cmbPropertySource.SelectedItem = _exportProperty.Source;
            txtExcelKey.Text = _exportProperty.Key;
            numRowIndex.Value = _exportProperty.Index;

            // Checked again because a name has now been loaded, which can enable OK.
            EnableButtons();
        }

        /// <summary>
        /// Gets the property name
        /// </summary>
        public string PropertyName
        {
            get { return btnEditPropertyName.Text; }
        }

        /// <summary>
        /// Gets the property set
        /// </summary>
        public PropertySetDefinition PropertySet
        {
            get { return (PropertySetDefinition)cmbPropertySet.SelectedItem; }
        }

        /// <summary>
        /// Gets the property source
        /// </summary>
        public PropertySource Source
        {
            get { return (PropertySource)cmbPropertySource.SelectedItem; }
        }

        /// <summary>
        /// Gets the Excel key
        /// </summary>
        public string Key
        {
            get { return txtExcelKey.Text; }
        }

        /// <summary>
        /// Gets the row index
        /// </summary>
        public int Index
        {
            // SpinEdit.Value is a decimal. IsFloatValue is false in the designer, so this cast is
            // expected to see whole numbers only.
            get { return (int)numRowIndex.Value; }
        }

        private void BtnEditPropertyName_ButtonClick(object sender, DevExpress.XtraEditors.Controls.ButtonPressedEventArgs e)
        {
            var frm = new frmSelectPropertySource(_formSettingsHandler);
            frm.Init(_propertySourceList);
            if (frm.ShowDialog() == DialogResult.OK)
            {
                PropertySourceInfo propSource = frm.SelectedPropertySource;

                btnEditPropertyName.Text = propSource.Name;
                cmbPropertySet.SelectedItem = propSource.PropertySet;
                cmbPropertySource.SelectedItem = propSource.Source;
                txtExcelKey.Text = propSource.Key;

                // An edited entry keeps its original row index. A new entry gets the lowest index
                // that no exported property uses yet.
                if (_exportProperty != null)
                    numRowIndex.Value = _exportProperty.Index;
                else
                    numRowIndex.Value = GetNextIndex();
            }
            // Disposed whether the user confirmed or cancelled, and only after the selection has
            // been read.
            frm.Dispose();

            EnableButtons();
        }

        /// <summary>
        /// Counts up from 0 and returns the first index that no entry in _exportPropertyList has.
        /// For existing indexes 0, 1 and 3 it returns 2, and for an empty list it returns 0. The
        /// list must not be null.
        /// </summary>
        private int GetNextIndex()
        {
            int index = -1;
            do
            {
                index++;
            } while (_exportPropertyList.Where(p => p.Index == index).Count() != 0);

            return index;
        }

        private void BtnOK_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
            Close();
        }

        private void BtnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private void EnableButtons()
        {
            // OK only requires a name. Set, source, key and index are not checked here.
            btnOK.Enabled = !String.IsNullOrEmpty(btnEditPropertyName.Text);
        }
    }
}
