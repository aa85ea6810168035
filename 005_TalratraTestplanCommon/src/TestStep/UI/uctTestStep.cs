/*
 * Edits one test step in a tab pane: common fields (number, name, text, multi-value count, stamp
 * angle, symbol style), a property list, relations, and a type-specific editor that is hosted in
 * panControls. DisplayData stores the step and its context, DisplayControl picks the editor for
 * the step's type, and DisplayTestStepData fills the fields and takes copies of the properties and
 * relations, so edits stay local until SaveData writes them back. Every field change goes through
 * UpdateButtonStatus, which compares the editors with the stored step through DataChanged to
 * enable Save and Cancel, then raises TestStepChanged. Init has to run before DisplayData, because
 * display, saving and the button logic all read its settings.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

using DevExpress.XtraBars.Navigation;
using DevExpress.XtraEditors;

using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.TestplanTypes;

namespace Talratra.Testplan.Common.TestStep.UI
{
	public partial class uctTestStep : UserControl
	{
		public uctTestStep()
		{
			InitializeComponent();

			// Height of the common-field table after layout; DisplayControl adds the active
			// editor's AutoScrollHeight to it so panMain scrolls over both.
			_topAutoScrollHeight = tlpMain.Height;

			btnCancel.Click += Cancel_Click;
			btnDelete.Click += Delete_Click;
			btnRelations.Click += Relations_Click;
			btnSave.Click += Save_Click;
			txtNumber.KeyPress += Number_KeyPress;
			txtNumber.TextChanged += Field_ValueChanged;
			txtText.TextChanged += Field_ValueChanged;
			txtName.TextChanged += Field_ValueChanged;
			numAngle.ValueChanged += Field_ValueChanged;
			uctMultiValue.AfterDataChanged += MultiValue_DataChanged;
			uctMultiValue.CheckChanged += MultiValue_CheckChanged;
			uctProperties.RowChanged += Properties_RowChanged;
			cmbStyles.SelectedIndexChanged += SymbolStyle_ValueChanged;
		}

		/// <summary>
		/// Type-specific editor currently shown, or null when no step is displayed; DataChanged,
		/// ResetData, SaveData, Cancel_Click and ValidateData all call into it and expect a step to
		/// be displayed.
		/// </summary>
		private ITestStepControl _activeControl;
		private TestStepBase _testStep;

		/// <summary>
		/// One cached editor per test step type, created the first time DisplayControl needs it and
		/// reused for later steps of that type, so its event handlers are attached only once.
		/// </summary>
		private uctDimension _dimensionControl = null;
		private uctChamferCompact _chamferControl = null;
		private uctGeometricTolerance _geometricToleranceControl = null;
		private uctSurface _surfaceControl = null;
		private uctHole _holeControl = null;
		private uctHoleSimple _holeSimpleControl = null;
		private uctSimpleValue _valueControl = null;
		private uctText _textControl = null;

		/// <summary>
		/// Set by DisplayData; the validator checks a changed number in SaveData, and the step list
		/// is passed on to the relations dialog.
		/// </summary>
		private INumberValidator _numberValidator;
		private List<TestStepBase> _existingTestSteps;

		/// <summary>
		/// A new step always counts as changed, so Save is available at once when validation passes
		/// and the number field holds a number.
		/// </summary>
		private bool _isNewTestStep;

		/// <summary>
		/// Working copies of the step's properties and relations; dialogs and style changes edit
		/// these, and SaveData copies them back into the step.
		/// </summary>
		private List<TestStepProperty> _properties = new List<TestStepProperty>();
		private List<Relation> _relations = new List<Relation>();

		/// <summary>
		/// Latest result reported by the active editor; DisplayData replaces it so one step's
		/// result does not carry over to the next.
		/// </summary>
		private Talratra.Testplan.Common.TestStep.Validation.ValidationResult _validationResult = new TestStep.Validation.ValidationResult();

		private bool _isLoading;

		/// <summary>
		/// Style used when the step stores none; saving this style back stores null rather than the
		/// definition.
		/// </summary>
		private SymbolDefinition _defaultSymbolStyle;
		private List<SymbolDefinition> _symbolStyles;

		private SettingsHandler _formSettings;
		private TestStepEditSettings _settings;

		private int _topAutoScrollHeight;

		public event TestStepSavedHandler TestStepSaved;

		public event TestStepDeletedHandler TestStepDeleted;

		public event TestStepResetHandler TestStepReset;

		public event TestStepChangedHandler TestStepChanged;

		public event ActionCanceledHandler ActionCanceled;

		/// <summary>
		/// Applies the edit settings. With ShowRefreshButton on, btnDelete gets the refresh image
		/// and Delete_Click asks to reset the step instead of deleting it.
		/// </summary>
		public void Init(TestStepEditSettings settings, SettingsHandler formSettings)
		{
			_settings = settings;
			_formSettings = formSettings;

			txtNumber.ReadOnly = !_settings.NumberFieldActive;
			btnRelations.Visible = _settings.ShowRelationsButton;

			btnDelete.Visible = _settings.ShowRefreshButton || _settings.ShowDeleteButton;
			btnDelete.ImageOptions.Image = _settings.ShowRefreshButton ? Testplan.Common.Properties.Resources.refresh_16 : Testplan.Common.Properties.Resources.bin_16;
		}

		/// <summary>
		/// Compares each editor with the stored step and ORs the results, so once one check is true
		/// the later ones are skipped; the property and relation loops run only while no change has
		/// been found. Example: Number 12 with "012" in the field parses to 12 and counts as
		/// unchanged.
		/// </summary>
		public bool DataChanged
		{
			get
			{
				bool dataChanged = false;
				dataChanged = dataChanged || _isNewTestStep;
				// Text that is not a number, such as an empty or over-long number field, counts
				// as a change.
				int number;
				dataChanged = dataChanged || !(int.TryParse(txtNumber.Text, out number) && _testStep.Number == number);
				dataChanged = dataChanged || !string.Equals(_testStep.Name, txtName.Text);
				dataChanged = dataChanged || !string.Equals(_testStep.Text, txtText.Text);
				dataChanged = dataChanged || !(_testStep.MultiValue == uctMultiValue.Value);
				dataChanged = dataChanged || !(_testStep.StampAngle == Convert.ToInt32(numAngle.Value));
				dataChanged = dataChanged || _activeControl.DataChanged;

				SymbolDefinition selectedSymbolStyle = cmbStyles.SelectedItem as SymbolDefinition;
				// A step with no stored style matches when the selection is the default style,
				// which is the same way SaveData stores the default as null.
				if (_testStep.StampStyle == null)
				{
					dataChanged = dataChanged || selectedSymbolStyle.Id != _defaultSymbolStyle.Id;
				}
				else
				{
					dataChanged = dataChanged || selectedSymbolStyle.Id != _testStep.StampStyle.Id;
				}

				if (!dataChanged)
				{
					// Each stored property is looked up in the working list by Definition and
					// GroupId; no match counts as a change, otherwise IsEqual decides.
					foreach (TestStepProperty prop in _testStep.PropertyValues)
					{
						TestStepProperty equalProp = _properties.FirstOrDefault(p => p.Definition == prop.Definition && p.GroupId == prop.GroupId);

						if (equalProp == null)
						{
							dataChanged = true;
							break;
						}

						dataChanged = dataChanged || !(prop.IsEqual(equalProp));
					}
				}

				// Counts are compared first; after that, relations are matched by the related
				// step's number.
				dataChanged = dataChanged || !(_relations.Count == _testStep.Relations.Count);
				if (!dataChanged)
				{
					foreach (Relation r in _testStep.Relations)
					{
						Relation equalRelation = _relations.FirstOrDefault(r2 => r2.TestStep.Number == r.TestStep.Number);
						if (equalRelation == null)
						{
							dataChanged = true;
							break;
						}

						dataChanged = dataChanged || !(r.IsEqual(equalRelation));
					}
				}

				return dataChanged;
			}
		}

		public void DisplayData(TestStepBase testStep, bool isNewTestStep, INumberValidator numberValidator, List<TestStepBase> existingTestSteps, SymbolDefinition defaultSymbolStyle, List<SymbolDefinition> symbolStyles)
		{
			_testStep = testStep;

			_isNewTestStep = isNewTestStep;

			_numberValidator = numberValidator;
			_existingTestSteps = existingTestSteps;
			_defaultSymbolStyle = defaultSymbolStyle;
			_symbolStyles = symbolStyles;

			_validationResult = new TestStep.Validation.ValidationResult();
			DisplayControl();

			DisplayTestStepData(_testStep, false);
		}

		/// <summary>
		/// The active editor resets itself from initialTestStep, then the common fields are
		/// refilled from the stored step with resetData true, so the editor's reset values are not
		/// overwritten again.
		/// </summary>
		public void ResetData(TestStepBase initialTestStep)
		{
			_activeControl.ResetData(initialTestStep);
			DisplayTestStepData(_testStep, true);
		}

		/// <summary>
		/// Example: page 2 at x 10.5, y 3 gives the trimmed page text followed by "2 (10.50/3.00)",
		/// with N2 formatting in the current culture.
		/// </summary>
		public void UpdateStampPosition(double x, double y, int page)
		{
			txtStampPosition.Text = Resources.TestStep_Page.Trim() + " " + page.ToString() + " (" + x.ToString("N2") + "/" + y.ToString("N2") + ")";
		}

		private void DisplayTestStepData(TestStepBase testStep, bool resetData)
		{
			// While this flag is set, the field change handlers skip UpdateButtonStatus, so
			// filling the fields does not re-run DataChanged on half-loaded values. The null
			// branch clears the flag before it returns early.
			_isLoading = true;

			// With no step, name, number, multi-value and angle are locked; the number also stays
			// locked when the settings turn that field off.
			txtName.ReadOnly = testStep == null;
			txtNumber.ReadOnly = testStep == null || !_settings.NumberFieldActive;
			uctMultiValue.Enabled = testStep != null;
			numAngle.Enabled = testStep != null;

			if (testStep == null)
			{
				txtNumber.Text = "";
				txtName.Text = "";
				txtType.Text = "";
				txtText.Text = "";
				uctMultiValue.Checked = false;
				uctMultiValue.Value = 1;
				numAngle.Value = 0;
				cmbStyles.SelectedItem = null;
				uctProperties.DisplayData(new List<TestStepProperty>());
				_isLoading = false;
				UpdateButtonStatus();
				return;
			}
			else
			{
				txtNumber.Text = testStep.Number.ToString();
				txtName.Text = testStep.Name;
				txtText.Text = testStep.Text;
				txtType.Text = TestStepTypeInfo.GetByType(testStep.TestStepType).ToString();
				UpdateStampPosition(testStep.StampPosition.X, testStep.StampPosition.Y, testStep.Page);
				// Clamps the stored angle into the spin editor's range, e.g. 400 becomes the
				// designer's MaxValue of 359.
				numAngle.Value = Math.Max(Math.Min(testStep.StampAngle, numAngle.Properties.MaxValue), numAngle.Properties.MinValue);
				// A count of 1 means single value. Checked is set before Value because
				// MultiValue_CheckChanged resets Value to 2 or 1; e.g. a count of 5 is first
				// forced to 2 and then set back to 5.
				uctMultiValue.Checked = !(testStep.MultiValue == 1);
				uctMultiValue.Value = testStep.MultiValue;

				// Items are rebuilt on each display; a stored style is selected only when its Id
				// is in the list, otherwise the default is shown.
				cmbStyles.Properties.Items.Clear();
				cmbStyles.Properties.Items.AddRange(_symbolStyles);

				if (testStep.StampStyle != null && _symbolStyles.Any(s => string.Equals(s.Id, testStep.StampStyle.Id)))
				{
					cmbStyles.SelectedItem = _symbolStyles.FirstOrDefault(s => string.Equals(s.Id, testStep.StampStyle.Id));
				}
				else
				{
					cmbStyles.SelectedItem = _defaultSymbolStyle;
				}

				if (testStep.TestStepType == EnumTestStepType.Text)
				{
					txtText.Enabled = false;
					txtText.Text = "";
				}
				else
				{
					txtText.Enabled = true;
				}

				_properties.Clear();
				testStep.PropertyValues.ForEach(p => _properties.Add(p.Copy()));
				uctProperties.DisplayData(_properties);

				_relations.Clear();
				testStep.Relations.ForEach(r => _relations.Add(r.Clone()));

				// On reset the editor has already been reset by ResetData, so it is not filled
				// again.
				if (!resetData)
				{
					_activeControl.DisplayData(testStep);
				}
			}

			_isLoading = false;
			UpdateButtonStatus();
		}

		private void SaveData()
		{
			bool dataCorrect = true;
			bool insert = false;

			// A changed number is validated per page when ActiveSheetOnly is set, and otherwise
			// across all pages (-1). If it is rejected, the user either inserts it (the insert
			// flag goes to TestStepSaved) or it reverts and saving continues; without the prompt,
			// an error is shown and nothing is saved.
			if (_testStep.Number.ToString() != txtNumber.Text)
			{
				if (!_numberValidator.ValidateNumber(Convert.ToInt32(txtNumber.Text), _settings.ActiveSheetOnly ? _testStep.Page : -1))
				{
					if (_settings.DisplayInsertMessage)
					{
						if (XtraMessageBox.Show(Resources.Msg_InsertNumber, Resources.Msg_TitleInfo, MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) == DialogResult.Yes)
						{
							insert = true;
						}
						else
						{
							txtNumber.Text = _testStep.Number.ToString();
							insert = false;
						}
					}
					else
					{
						XtraMessageBox.Show(Resources.Msg_InvalidNumber.Replace("{NUMBER}", txtNumber.Text), Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
						dataCorrect = false;
					}
				}
			}

			if (dataCorrect)
			{
				_testStep.Number = Convert.ToInt32(txtNumber.Text);
				_testStep.Name = txtName.Text;
				_testStep.Text = txtText.Text;
				_testStep.MultiValue = uctMultiValue.Value;

				// OverwriteStampAngle is only ever set here, never cleared, and only when the
				// angle really changed.
				if (_testStep.StampAngle != numAngle.Value)
				{
					_testStep.OverwriteStampAngle = true;
				}

				_testStep.StampAngle = Convert.ToInt32(numAngle.Value);
				// Cleared first, so choosing the default style stores null.
				_testStep.StampStyle = null;

				SymbolDefinition selectedSymbolStyle = cmbStyles.SelectedItem as SymbolDefinition;
				if (selectedSymbolStyle.Id != _defaultSymbolStyle.Id)
				{
					_testStep.StampStyle = selectedSymbolStyle;
				}

				_testStep.PropertyValues.Clear();
				_properties.ForEach(p => _testStep.PropertyValues.Add(p.Copy()));

				_testStep.Relations.Clear();
				_relations.ForEach(r => _testStep.Relations.Add(r.Clone()));

				// The type-specific editor writes its own fields last, after the common fields are
				// copied.
				_activeControl.SaveData(_testStep);

				UpdateButtonStatus();

				if (TestStepSaved != null)
				{
					TestStepSaved(_testStep, insert);
				}
			}
		}

		/// <summary>
		/// Picks the editor for the step's type. An unknown type returns early and leaves the
		/// previous editor and panel as they were. Only the Chamfer, Hole, Value, Text and
		/// HoleSimple editors report DataValidated; for the others _validationResult keeps the
		/// value DisplayData set.
		/// </summary>
		private void DisplayControl()
		{
			if (_testStep == null)
			{
				panControls.Controls.Clear();
				_activeControl = null;
				return;
			}

			ITestStepControl control = null;
			switch (_testStep.TestStepType)
			{
				case EnumTestStepType.Dimension:
					if (_dimensionControl == null)
					{
						_dimensionControl = new uctDimension(_formSettings);
						_dimensionControl.Dock = DockStyle.Fill;
						_dimensionControl.AfterDataChanged += Control_DataChanged;
					}

					control = _dimensionControl;
					break;

				case EnumTestStepType.GeometricTolerance:
					if (_geometricToleranceControl == null)
					{
						_geometricToleranceControl = new uctGeometricTolerance(_formSettings);
						_geometricToleranceControl.Dock = DockStyle.Fill;
						_geometricToleranceControl.AfterDataChanged += Control_DataChanged;
					}

					control = _geometricToleranceControl;
					break;

				
				case EnumTestStepType.Surface:
					if (_surfaceControl == null)
					{
						_surfaceControl = new uctSurface();
						_surfaceControl.Dock = DockStyle.Fill;
						_surfaceControl.AfterDataChanged += Control_DataChanged;
					}

					control = _surfaceControl;
					break;

				case EnumTestStepType.Chamfer:
					if (_chamferControl == null)
					{
						_chamferControl = new uctChamferCompact(_formSettings);
						_chamferControl.Dock = DockStyle.Fill;
						_chamferControl.DataValidated += Control_DataValidated;
						_chamferControl.AfterDataChanged += Control_DataChanged;
					}

					control = _chamferControl;
					break;
				case EnumTestStepType.Hole:
					if (_holeControl == null)
					{
						_holeControl = new uctHole(_formSettings);
						_holeControl.Dock = DockStyle.Fill;
						_holeControl.DataValidated += Control_DataValidated;
						_holeControl.AfterDataChanged += Control_DataChanged;
					}

					control = _holeControl;
					break;

				case EnumTestStepType.Value:
					if (_valueControl == null)
					{
						_valueControl = new uctSimpleValue();
						_valueControl.Dock = DockStyle.Fill;
						_valueControl.DataValidated += Control_DataValidated;
						_valueControl.AfterDataChanged += Control_DataChanged;
					}

					control = _valueControl;
					break;
				case EnumTestStepType.Text:
					if (_textControl == null)
					{
						_textControl = new uctText();
						_textControl.Dock = DockStyle.Fill;
						_textControl.DataValidated += Control_DataValidated;
						_textControl.AfterDataChanged += Control_DataChanged;
					}

					control = _textControl;
					break;
				case EnumTestStepType.HoleSimple:
					if (_holeSimpleControl == null)
					{
						_holeSimpleControl = new uctHoleSimple();
						_holeSimpleControl.Dock = DockStyle.Fill;
						_holeSimpleControl.DataValidated += Control_DataValidated;
						_holeSimpleControl.AfterDataChanged += Control_DataChanged;
					}

					control = _holeSimpleControl;
					break;
			}

			if (control == null)
			{
				return;
			}

			_activeControl = control;
			panControls.Controls.Clear();
			panControls.Controls.Add(_activeControl as Control);
			((Control)_activeControl).Refresh();
			panMain.AutoScrollMinSize = new Size(0, _topAutoScrollHeight + _activeControl.AutoScrollHeight);
		}

		/// <summary>
		/// Takes the active editor's result and re-evaluates the buttons.
		/// </summary>
		private void ValidateData()
		{
			_validationResult = _activeControl.ValidationResult;
			UpdateButtonStatus();
		}

		/// <summary>
		/// With no step, Save, Cancel and Relations are disabled; TestStepChanged is raised in both
		/// cases so the host can refresh too.
		/// </summary>
		private void UpdateButtonStatus()
		{
			if (_testStep == null)
			{
				btnSave.Enabled = false;
				btnCancel.Enabled = false;
				btnRelations.Enabled = false;
			}
			else
			{
				btnRelations.Enabled = true;
				// Save stays off while the number field holds no number, which SaveData could not read.
				btnSave.Enabled = DataChanged && _validationResult.Valid && int.TryParse(txtNumber.Text, out _);
				// AlwaysEnableCancelButton keeps Cancel on even when nothing differs.
				btnCancel.Enabled = DataChanged || _settings.AlwaysEnableCancelButton;
			}

			if (TestStepChanged != null)
			{
				TestStepChanged();
			}
		}

		/// <summary>
		/// The user is asked only when something changed. On discard, the stored step is shown
		/// again in the editor and the fields, which replaces the working copies; ActionCanceled is
		/// raised even when nothing had changed.
		/// </summary>
		private void Cancel_Click(object sender, EventArgs e)
		{
			DialogResult discard = DialogResult.Yes;
			if (DataChanged)
			{
				discard = XtraMessageBox.Show(Resources.Msg_DiscardChanges, Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
			}

			if (discard != DialogResult.Yes)
			{
				return;
			}

			_activeControl.DisplayData(_testStep);
			DisplayTestStepData(_testStep, false);
			if (ActionCanceled != null)
			{
				ActionCanceled();
			}
		}

		/// <summary>
		/// Resets or deletes depending on ShowRefreshButton, after asking the user; on reset the
		/// buttons are re-evaluated only when a TestStepReset handler is attached.
		/// </summary>
		private void Delete_Click(object sender, EventArgs e)
		{
			if (_settings.ShowRefreshButton)
			{
				if (XtraMessageBox.Show(Resources.Msg_ResetTestStep, Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
				{
					return;
				}

				if (TestStepReset != null)
				{
					TestStepReset();
					UpdateButtonStatus();
				}

			}
			else
			{
				if (XtraMessageBox.Show(Resources.Msg_DeleteTestStep, Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
				{
					return;
				}

				if (TestStepDeleted != null)
				{
					TestStepDeleted(_testStep);
				}
			}
		}

		/// <summary>
		/// Hands the working property list to the properties dialog and re-evaluates the buttons
		/// when it closes with OK.
		/// </summary>
		private void Properties_Click(object sender, EventArgs e)
		{
			var frm = new frmProperties(_formSettings);

			frm.Init(_properties);
			if (frm.ShowDialog() == DialogResult.OK)
			{
				UpdateButtonStatus();
			}
		}

		/// <summary>
		/// The dialog writes into the working relations only on OK; the step itself changes only in
		/// SaveData.
		/// </summary>
		private void Relations_Click(object sender, EventArgs e)
		{
			var frm = new frmRelations(_formSettings);

			frm.Init(_relations, _testStep, _existingTestSteps);
			if (frm.ShowDialog() == DialogResult.OK)
			{
				frm.Save(_relations);
				UpdateButtonStatus();
			}
		}

		private void Save_Click(object sender, EventArgs e)
		{
			SaveData();
		}

		/// <summary>
		/// Codes 48 to 57 are the characters '0' to '9' and 8 is backspace; any other key is marked
		/// handled and is not typed. Text that arrives another way is still checked by int.TryParse
		/// in UpdateButtonStatus.
		/// </summary>
		private void Number_KeyPress(object sender, KeyPressEventArgs e)
		{
			int c = e.KeyChar;
			List<int> keyCodes = new List<int> { 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 8 };
			e.Handled = !(keyCodes.Contains(c));
		}

		private void Properties_RowChanged()
		{
			if (!_isLoading)
			{
				UpdateButtonStatus();
			}
		}

		private void Field_ValueChanged(object sender, EventArgs e)
		{
			if (!_isLoading)
			{
				UpdateButtonStatus();
			}
		}

		/// <summary>
		/// Applies the new style's default values to working properties with the same definition
		/// Id; defaults without a matching property are ignored and other properties are left as
		/// they are.
		/// </summary>
		private void SymbolStyle_ValueChanged(object sender, EventArgs e)
		{
			if (_isLoading)
			{
				return;
			}

			var symbol = cmbStyles.SelectedItem as SymbolDefinition;
			foreach (PropertyDefaultValue defaultValue in symbol.DefaultValues)
			{
				TestStepProperty property = _properties.FirstOrDefault(p => p.Definition.Id == defaultValue.PropertyDefinition.Id);

				if (property != null)
				{
					property.Update(defaultValue);
				}
			}

			uctProperties.DisplayData(_properties);

			UpdateButtonStatus();
		}

		private void MultiValue_DataChanged()
		{
			if (!_isLoading)
			{
				UpdateButtonStatus();
			}
		}

		/// <summary>
		/// Checking makes multi-value mean at least 2: Value is raised to 2 before Minimum becomes
		/// 2, and on unchecking Minimum drops to 1 before Value is set to 1, so Value never lies
		/// below the current Minimum.
		/// </summary>
		private void MultiValue_CheckChanged()
		{
			if (uctMultiValue.Checked)
			{
				uctMultiValue.Value = 2;
				uctMultiValue.Minimum = 2;
			}
			else
			{
				uctMultiValue.Minimum = 1;
				uctMultiValue.Value = 1;
			}
		}

		private void Control_DataChanged()
		{
			if (!_isLoading)
			{
				UpdateButtonStatus();
			}
		}

		private void Control_DataValidated()
		{
			ValidateData();
		}

		/// <summary>
		/// inserted is true when the user chose in SaveData to insert a number that was already
		/// taken.
		/// </summary>
		public delegate void TestStepSavedHandler(TestStepBase testStep, bool inserted);

		public delegate void TestStepDeletedHandler(TestStepBase testStep);

		public delegate void TestStepResetHandler();

		public delegate void TestStepChangedHandler();

		public delegate void ActionCanceledHandler();
	}
}
