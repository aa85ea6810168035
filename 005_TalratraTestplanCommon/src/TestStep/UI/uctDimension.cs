/*
 * Edits the dimension class and nominal value of a dimension test step. The constructor wires the
 * nested value editor's events and fills the class combo; each class selection then re-initialises
 * that editor with matching units and dimension types. DisplayData loads a TestStepDimension and
 * remembers it as the baseline for DataChanged, ResetData reloads values without changing that
 * baseline, and SaveData writes the edits back. Validation results and change notifications from
 * the value editor are passed on to the host.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.TestStep.Validation;
using Talratra.Units;
using SettingsHandler = Talratra.Testplan.Common.Forms.Settings.SettingsHandler;

namespace Talratra.Testplan.Common.TestStep.UI
{
    public partial class uctDimension : UserControl, ITestStepControl
    {
        #region Fields

        private SettingsHandler _formSettings;
        private TestStepBase _testStep;

        #endregion

        #region Constructor

        public uctDimension(SettingsHandler formSettings)
        {
            InitializeComponent();

            _formSettings = formSettings;

            // Handlers are attached before the combo is filled, so setting the index below already
            // fires the class-change handler.
            uctNominalValue.DataValidated += Value_DataValidated;
            uctNominalValue.AfterDataChanged += Value_AfterDataChanged;
            cmbDimensionClass.SelectedIndexChanged += DimensionClass_SelectedIndexChanged;

            // Dimension Class
            cmbDimensionClass.Properties.Items.Add(DimensionClassInfo.GetByType(EnumDimensionClass.Undefined));
            cmbDimensionClass.Properties.Items.Add(DimensionClassInfo.GetByType(EnumDimensionClass.Length));
            cmbDimensionClass.Properties.Items.Add(DimensionClassInfo.GetByType(EnumDimensionClass.Angle));
            // Selects Undefined, which triggers DimensionClass_SelectedIndexChanged and
            // initialises the value editor with both length and degree units.
            cmbDimensionClass.SelectedIndex = 0;

            // Captures the height that InitializeComponent applied from the resources, before any
            // later resizing.
            AutoScrollHeight = Height;
        }

        #endregion

        #region Properties

        public Validation.ValidationResult ValidationResult { get; private set; } = new Validation.ValidationResult();

        public int AutoScrollHeight { get; }

        public bool DataChanged
        {
            get
            {
                // SelectedItem is an object, so this compares references; it counts as unchanged
                // only when GetByType returns the same instance that was put in the list. Needs
                // DisplayData to have set _testStep first.
                return false
                    || cmbDimensionClass.SelectedItem != DimensionClassInfo.GetByType(_testStep.DimensionClass)
                    || uctNominalValue.DataChanged;
            }
        }

        #endregion

        #region Events

        public delegate void AfterDataChangedHandler();

        public event AfterDataChangedHandler AfterDataChanged;

        #endregion

        #region Methods

        public void DisplayData(TestStepBase testStep)
        {
            // Kept as the baseline for DataChanged; ResetData does not replace it.
            _testStep = testStep;
            var ts = testStep as TestStepDimension;
            cmbDimensionClass.SelectedItem = DimensionClassInfo.GetByType(ts.DimensionClass);
            uctNominalValue.DisplayData(ts.NominalValue);
        }

        public void ResetData(TestStepBase initialTestStep)
        {
            var ts = initialTestStep as TestStepDimension;
            cmbDimensionClass.SelectedItem = DimensionClassInfo.GetByType(ts.DimensionClass);
            uctNominalValue.ResetData(ts.NominalValue);
        }

        public void SaveData(TestStepBase testStep)
        {
            var ts = testStep as TestStepDimension;
            // The combo holds DimensionClassInfo items only, so the cast reads the chosen enum
            // value back.
            ts.DimensionClass = ((DimensionClassInfo) cmbDimensionClass.SelectedItem).Type;
            uctNominalValue.SaveData(ts.NominalValue);
        }

        #endregion

        #region Event handling

        private void Value_AfterDataChanged()
        {
            AfterDataChanged?.Invoke();
        }

        private void Value_DataValidated()
        {
            // Adopts the value editor's result as this control's own.
            ValidationResult = uctNominalValue.ValidationResult;
        }

        private void DimensionClass_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The handler can fire with no selection; nothing is rebuilt in that case.
            if (cmbDimensionClass.SelectedItem == null)
            {
                return;
            }

            var dimensionClass = cmbDimensionClass.SelectedItem as DimensionClassInfo;
            var units = new List<Unit>();
            // Angle maps to the Degree unit class; Undefined and BrokenEdges offer both unit
            // classes, and any other class leaves the unit list empty.
            switch (dimensionClass.Type)
            {
                case EnumDimensionClass.Length:
                    units.AddRange(UnitHandler.Instance.GetUnitsByClass(EnumUnitClass.Length));
                    break;
                case EnumDimensionClass.Angle:
                    units.AddRange(UnitHandler.Instance.GetUnitsByClass(EnumUnitClass.Degree));
                    break;
                case EnumDimensionClass.Undefined:
                case EnumDimensionClass.BrokenEdges:
                    units.AddRange(UnitHandler.Instance.GetUnitsByClass(EnumUnitClass.Length));
                    units.AddRange(UnitHandler.Instance.GetUnitsByClass(EnumUnitClass.Degree));
                    break;
            }

            var typeList = new List<DimensionTypeInfo>();
            // Length and BrokenEdges fall to the default branch and get distance types; only
            // Undefined offers both angle and distance types.
            switch (dimensionClass.Type)
            {
                case EnumDimensionClass.Angle:
                    typeList.AddRange(DimensionTypeInfo.GetAngleTypes());
                    break;
                case EnumDimensionClass.Undefined:
                    typeList.AddRange(DimensionTypeInfo.GetAngleTypes());
                    typeList.AddRange(DimensionTypeInfo.GetDistanceTypes());
                    break;
                default:
                    typeList.AddRange(DimensionTypeInfo.GetDistanceTypes());
                    break;
            }

            // Other is appended to every type list, whatever the class.
            typeList.Add(DimensionTypeInfo.GetByType(EnumDimensionType.Other));
            // Decimal digits are shown only for Angle, again by reference comparison with the
            // GetByType instance.
            var showDecimalDigits = cmbDimensionClass.SelectedItem == DimensionClassInfo.GetByType(EnumDimensionClass.Angle);
            uctNominalValue.Init(typeList, true, units, DeviationTypeInfo.GetList(), showDecimalDigits, _formSettings);
        }

        #endregion
    }
}
