/*
 * Edits a surface test step: DisplayData keeps the given step as the baseline and loads its values
 * into two combo boxes and six text boxes, SaveData writes those values into whichever step it is
 * given, and DataChanged compares the controls against the stored baseline. Every edit refreshes
 * the preview control and raises AfterDataChanged. The _isLoading flag suppresses both of these
 * while values are being loaded. DisplayData must run before DataChanged is read.
 */
using System;
using System.Windows.Forms;
using Talratra.Testplan.Common.TestStep.Validation;


namespace Talratra.Testplan.Common.TestStep.UI
{
    public partial class uctSurface : UserControl, ITestStepControl
    {
        #region Fields
        private TestStepSurface _testStep;
        /// <summary>
        /// Starts true so that events fired while the constructor fills the combo boxes neither
        /// refresh the preview nor raise AfterDataChanged; DisplayTestStepData clears it after the
        /// first load.
        /// </summary>
        private bool _isLoading = true;
        #endregion

        #region Properties
        public ValidationResult ValidationResult { get; private set; } = new ValidationResult();
        public int AutoScrollHeight { get; private set; }
        #endregion

        #region Constructors
        public uctSurface()
        {
            InitializeComponent();

            // Taken from the height set by InitializeComponent, before the control is resized by
            // any host.
            AutoScrollHeight = this.Height;

            // Combobox initialisieren
            cmbSurfaceType.Properties.Items.AddRange(SurfaceTypeInfo.GetList());
            // Preselects the default surface type so that the combo box has a selection before any
            // step is displayed.
            cmbSurfaceType.SelectedItem = SurfaceTypeInfo.GetByType(EnumSurfaceType.Default);

            cmbDirection.Properties.Items.AddRange(SurfaceDirectionInfo.GetList());
            cmbDirection.SelectedItem = SurfaceDirectionInfo.GetByType(EnumSurfaceDirection.Undefined);
            
            // Ereignisse 
            txtRoughnessValue1.TextChanged += Value_TextChanged;
            txtRoughnessValue2.TextChanged += Value_TextChanged;
            txtRoughnessValue3.TextChanged += Value_TextChanged;
            txtRoughnessValue4.TextChanged += Value_TextChanged;
            txtProcessNote.TextChanged += Value_TextChanged;
            txtMachineAllowance.TextChanged += Value_TextChanged;
            cmbDirection.SelectedIndexChanged += Value_SelectedIndexChanged;
            cmbSurfaceType.SelectedIndexChanged += Value_SelectedIndexChanged;

        }
        #endregion
        #region Events
        public delegate void AfterDataChangedHandler();
        public event AfterDataChangedHandler AfterDataChanged;
        #endregion

        #region Public Methods

        /// <summary>
        /// Compares each control with the step stored by DisplayData, not the one passed to
        /// ResetData; for example, after ResetData loads an initial step whose values differ from
        /// the stored step, this reports true.
        /// </summary>
        public bool DataChanged
        {
            get
            {
                bool Value = _testStep.SurfaceType != ((SurfaceTypeInfo)cmbSurfaceType.SelectedItem).SurfaceType ||
                             _testStep.Direction != ((SurfaceDirectionInfo)cmbDirection.SelectedItem).SurfaceDirection ||
                             _testStep.RoughnessValue1 != txtRoughnessValue1.Text ||
                             _testStep.RoughnessValue2 != txtRoughnessValue2.Text ||
                             _testStep.RoughnessValue3 != txtRoughnessValue3.Text ||
                             _testStep.RoughnessValue4 != txtRoughnessValue4.Text ||
                             _testStep.ProcessNote != txtProcessNote.Text ||
                             _testStep.MachineAllowance != txtMachineAllowance.Text;

                return Value;
            }
        }
        public void DisplayData(TestStepBase testStep)
        {
            // Callers must pass a TestStepSurface, because the as cast yields null for any other
            // step type.
            _testStep = testStep as TestStepSurface;
            DisplayTestStepData(_testStep);
        }
        public void ResetData(TestStepBase initialTestStep)
        {
            // Reloads the controls from the given step but leaves _testStep, the baseline for
            // DataChanged, unchanged.
            DisplayTestStepData(initialTestStep as TestStepSurface);
        }
        /// <summary>
        /// The combo selections are cast directly, so each combo box must have an item selected
        /// when this runs.
        /// </summary>
        public void SaveData(TestStepBase testStep)
        {
            (testStep as TestStepSurface).SurfaceType = ((SurfaceTypeInfo)cmbSurfaceType.SelectedItem).SurfaceType;
            (testStep as TestStepSurface).Direction = ((SurfaceDirectionInfo)cmbDirection.SelectedItem).SurfaceDirection;
            (testStep as TestStepSurface).RoughnessValue1 = txtRoughnessValue1.Text;
            (testStep as TestStepSurface).RoughnessValue2 = txtRoughnessValue2.Text;
            (testStep as TestStepSurface).RoughnessValue3 = txtRoughnessValue3.Text;
            (testStep as TestStepSurface).RoughnessValue4 = txtRoughnessValue4.Text;
            (testStep as TestStepSurface).ProcessNote = txtProcessNote.Text;
            (testStep as TestStepSurface).MachineAllowance = txtMachineAllowance.Text;
        }
        #endregion

        #region Private Methods
        private void DisplayTestStepData(TestStepSurface testStep)
        {
            // Set around the assignments so that the TextChanged and SelectedIndexChanged handlers
            // they fire skip the preview and do not raise AfterDataChanged.
            _isLoading = true;

            cmbSurfaceType.SelectedItem = SurfaceTypeInfo.GetByType(testStep.SurfaceType);
            cmbDirection.SelectedItem = SurfaceDirectionInfo.GetByType(testStep.Direction);
            txtRoughnessValue1.Text = testStep.RoughnessValue1;
            txtRoughnessValue2.Text = testStep.RoughnessValue2;
            txtRoughnessValue3.Text = testStep.RoughnessValue3;
            txtRoughnessValue4.Text = testStep.RoughnessValue4;
            txtProcessNote.Text = testStep.ProcessNote;
            txtMachineAllowance.Text = testStep.MachineAllowance;

            _isLoading = false;

            // The preview is rebuilt once here, after every field has been loaded, because the
            // handlers skipped it during loading.
            UpdatePreview();
            EnabledControls();
        }

        private void EnabledControls()
        {
            {
                // The second value of each pair becomes editable only once the first has text;
                // clearing the first locks the second without clearing its text.
                txtRoughnessValue2.ReadOnly = txtRoughnessValue1.Text.Length == 0;
                txtRoughnessValue4.ReadOnly = txtRoughnessValue3.Text.Length == 0;
            }
        }

        private void UpdatePreview()
        {
            // Skipped during loading so that the preview is built from a complete set of values
            // rather than after each single field.
            if (_isLoading)
            {
                return;
            }

            var SurfaceType = cmbSurfaceType.SelectedItem as SurfaceTypeInfo;
            var Direction = cmbDirection.SelectedItem as SurfaceDirectionInfo;

            uctPreview.InitValues(txtRoughnessValue1.Text, txtRoughnessValue2.Text, txtRoughnessValue3.Text, txtRoughnessValue4.Text, SurfaceType, Direction, txtMachineAllowance.Text, txtProcessNote.Text);
        }
        #endregion

        private void Value_TextChanged(object sender, EventArgs e)
        {
            this.EnabledControls();
            this.UpdatePreview();

            // Listeners hear only about user edits; changes made by DisplayTestStepData are not
            // reported.
            if (_isLoading == false && AfterDataChanged != null)
            {
                AfterDataChanged();
            }
        }

        private void Value_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Selection changes do not affect which boxes are read-only, so only the preview is
            // refreshed.
            this.UpdatePreview();

            if (_isLoading == false && AfterDataChanged != null)
            {
                AfterDataChanged();
            }
        }
    }
}
