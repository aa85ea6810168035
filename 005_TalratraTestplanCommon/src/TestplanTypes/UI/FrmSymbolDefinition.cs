/*
 * Edits a symbol definition in a dialog: Init copies a SymbolDefinition into the controls and
 * clones its default values into a private list bound to the grid. The user then edits fields and
 * adds, edits or deletes default values through child frmPropertyDefaultValue dialogs. Save writes
 * the controls and that list back into a SymbolDefinition. Every field change calls
 * UpdateButtonStatus, which recomputes which arrow options and buttons are enabled, including OK.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.TestplanTypes.Settings;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Generic = System.Collections.Generic;

namespace Talratra.Testplan.Common.TestplanTypes.UI
{
  public partial class frmSymbolDefinition : Talratra.Settings.Forms.XtraFormExt
  {
    #region Fields (5)

    /// <summary>
    /// Passed on to each frmPropertyDefaultValue dialog opened from this form.
    /// </summary>
    private Forms.Settings.SettingsHandler _formSettings;
    /// <summary>
    /// Default value in the focused grid row, or null when no data row is focused; the edit and
    /// delete actions work on it.
    /// </summary>
    private PropertyDefaultValue _defaultValue;
    /// <summary>
    /// Working copies shown in the grid; the symbol's own list changes only when Save runs.
    /// </summary>
    private readonly Generic.List<PropertyDefaultValue> _defaultValues = new Generic.List<PropertyDefaultValue>();
    /// <summary>
    /// Re-entrancy guard: unchecking the arrow boxes inside UpdateButtonStatus raises
    /// CheckedChanged, which would call UpdateButtonStatus again.
    /// </summary>
    private bool isUpdating;
    /// <summary>
    /// Candidate properties set by Init; GetUnusedProperties enumerates it, so Init must run before
    /// a property is added or edited.
    /// </summary>
    private Generic.List<PropertyDefinition> _properties;

    #endregion Fields

    #region Constructors (1)

    public frmSymbolDefinition(Forms.Settings.SettingsHandler formSettings)
    {
      _formSettings = formSettings;
      _formSettingsHandler = formSettings;
      WINDOWNAME = "Testplan.Common.SymbolDefinition";
      base.InitializeComponent();
      InitializeComponent();
      Icon = Resources.logo;

      // A shape must be selected before UpdateButtonStatus runs, because it reads HasArrow from
      // the selected SymbolTypeInfo. Handlers are attached after this, so this selection does not
      // raise Value_Changed.
      cmbShapes.Properties.Items.Clear();
      cmbShapes.Properties.Items.AddRange(SymbolTypeInfo.Symbols);
      cmbShapes.SelectedIndex = 0;

      numArrowLineDistance.ValueChanged += Value_Changed;
      numFontSize.ValueChanged += Value_Changed;
      numOffsetX.ValueChanged += Value_Changed;
      numOffsetY.ValueChanged += Value_Changed;
      numRadius.ValueChanged += Value_Changed;

      chkCreateArrow.CheckedChanged += Value_Changed;
      chkFillArrow.CheckedChanged += Value_Changed;

      txtDisplayName.TextChanged += Value_Changed;
      cmbShapes.SelectedIndexChanged += Value_Changed;

      btnOK.Click += OK_Click;
      btnCancel.Click += Cancel_Click;
      btnSelectColor.Click += SelectColor_Click;
      btnAddProperty.Click += AddProperty_Click;
      btnEditProperty.Click += EditProperty_Click;
      btnDeleteProperty.Click += DeleteProperty_Click;

      viewProperties.CustomDrawCell += GridProperties_CustomDrawCell;
      viewProperties.FocusedRowChanged += GridProperties_FocusedRowChanged;
      UpdateButtonStatus();
    }

    #endregion Constructors

    #region Methods (14)

    public void Init(Generic.List<PropertyDefinition> properties)
    {
      _properties = properties;
    }

    public void Init(SymbolDefinition symbol, Generic.List<PropertyDefinition> properties)
    {
      Init(properties);

      txtDisplayName.Text = symbol.DisplayName;
      cmbShapes.SelectedItem = symbol.SymbolType;
      // Each numeric value is clamped to its spinner's range before assignment; for example a
      // Radius of 250 against a MaxValue of 100 shows as 100.
      numRadius.Value = (decimal)Math.Max((double)numRadius.Properties.MinValue, Math.Min((double)numRadius.Properties.MaxValue, symbol.Radius));
      numFontSize.Value = (decimal)Math.Max((double)numFontSize.Properties.MinValue, Math.Min((double)numFontSize.Properties.MaxValue, symbol.FontSize));
      numOffsetX.Value = (decimal)Math.Max((double)numOffsetX.Properties.MinValue, Math.Min((double)numOffsetX.Properties.MaxValue, symbol.OffsetX));
      numOffsetY.Value = (decimal)Math.Max((double)numOffsetY.Properties.MinValue, Math.Min((double)numOffsetY.Properties.MaxValue, symbol.OffsetY));
      chkFillArrow.Checked = symbol.FillArrow;
      numArrowLineDistance.Value = (decimal)Math.Max((double)numArrowLineDistance.Properties.MinValue, Math.Min((double)numArrowLineDistance.Properties.MaxValue, symbol.LineDistance));
      chkCreateArrow.Checked = symbol.CreateArrow;
      panColor.BackColor = symbol.Color;

      // Clones are stored so edits or deletions here leave the symbol untouched when the dialog is
      // cancelled.
      symbol.DefaultValues.ForEach(v => _defaultValues.Add(v.Clone()));
      gridProperties.DataSource = _defaultValues;
      UpdateButtonStatus();
    }

    public void Save(SymbolDefinition symbol)
    {
      // A symbol without an Id gets a new one; an existing Id is kept.
      if (string.IsNullOrEmpty(symbol.Id))
        symbol.Id = IdHelper.NewId();

      symbol.DisplayName = txtDisplayName.Text;
      symbol.SymbolType = cmbShapes.SelectedItem as SymbolTypeInfo;
      symbol.Radius = (double)numRadius.Value;
      symbol.FontSize = (double)numFontSize.Value;
      symbol.OffsetX = (double)numOffsetX.Value;
      symbol.OffsetY = (double)numOffsetY.Value;
      symbol.FillArrow = chkFillArrow.Checked;
      symbol.LineDistance = (double)numArrowLineDistance.Value;
      symbol.CreateArrow = chkCreateArrow.Checked;
      symbol.Color = panColor.BackColor;

      // Replaces the symbol's default values with the edited list, so deleted entries disappear
      // and added ones appear.
      symbol.DefaultValues.Clear();
      symbol.DefaultValues.AddRange(_defaultValues);
    }

    private void UpdateButtonStatus()
    {
      if (isUpdating)
        return;

      isUpdating = true;
      var symbolInfo = cmbShapes.SelectedItem as SymbolTypeInfo;
      // Shapes without an arrow force both arrow boxes off.
      if (!symbolInfo.HasArrow)
      {
        chkCreateArrow.Checked = false;
        chkFillArrow.Checked = false;
      }
      isUpdating = false;

      chkCreateArrow.Enabled = symbolInfo.HasArrow;
      // Fill can only be changed while an arrow is being created.
      chkFillArrow.Enabled = chkCreateArrow.Checked;

      btnEditProperty.Enabled = _defaultValue != null;
      btnDeleteProperty.Enabled = _defaultValue != null;

      // OK needs a non-blank name and fill arrow either off, or on together with create arrow and
      // a line distance above zero; all four sizes must be above zero. For example, fill checked
      // with create unchecked leaves OK disabled.
      btnOK.Enabled = !string.IsNullOrWhiteSpace(txtDisplayName.Text)
                      && ((chkCreateArrow.Checked && chkFillArrow.Checked && numArrowLineDistance.Value > 0) || !chkFillArrow.Checked)
                      && (numFontSize.Value > 0 && numOffsetX.Value > 0 && numOffsetY.Value > 0 && numRadius.Value > 0);
    }

    /// <summary>
    /// Returns properties from _properties whose Id has no entry in _defaultValues yet, so each
    /// property gets at most one default value.
    /// </summary>
    private Generic.List<PropertyDefinition> GetUnusedProperties()
    {
      var usableProperties = new Generic.List<PropertyDefinition>();
      foreach (var property in _properties)
      {
        if (!_defaultValues.Any(v => v.PropertyDefinition.Id == property.Id))
          usableProperties.Add(property);
      }
      return usableProperties;
    }

    private void Value_Changed(object sender, EventArgs e)
    {
      UpdateButtonStatus();
    }

    private void SelectColor_Click(object sender, EventArgs e)
    {
      var colorDialog = new ColorDialog();

      int backColor = panColor.BackColor.R;
      int backColorG = panColor.BackColor.G;
      int backColorB = panColor.BackColor.B;

      // ColorDialog custom colors use a packed integer with red in the lowest byte, then green,
      // then blue; R=0x12, G=0x34, B=0x56 gives 0x563412. This seeds the palette with the current
      // color.
      colorDialog.CustomColors = new int[] { (backColor | backColorG << 8 | backColorB << 16) };
      colorDialog.Color = panColor.BackColor;

      if (colorDialog.ShowDialog() == DialogResult.OK)
        panColor.BackColor = colorDialog.Color;

      UpdateButtonStatus();
    }

    private void GridProperties_CustomDrawCell(object sender, RowCellCustomDrawEventArgs e)
    {
      // The value column has no FieldName, so its text comes from the row object's ToString.
      if (e.Column.Name == colValue.Name)
      {
        var obj = viewProperties.GetRow(e.RowHandle) as PropertyDefaultValue;
        e.DisplayText = obj.ToString();
      }
    }

    private void GridProperties_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
    {
      // Cleared first so a non-data row, such as a group or new-item row, leaves no selection.
      _defaultValue = null;
      if (!viewProperties.IsDataRow(e.FocusedRowHandle))
        return;

      _defaultValue = viewProperties.GetRow(e.FocusedRowHandle) as PropertyDefaultValue;
      UpdateButtonStatus();
    }

    private void AddProperty_Click(object sender, EventArgs e)
    {
      var properties = GetUnusedProperties();
      // When every property already has a default value, no dialog opens.
      if (!properties.Any())
      {
        XtraMessageBox.Show(Resources.Msg_Error_NoProperties, Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
        return;
      }

      var form = new frmPropertyDefaultValue(_formSettings);
      form.Init(properties);

      if (form.ShowDialog() == DialogResult.OK)
      {
        var defaultValue = new PropertyDefaultValue();
        form.Save(defaultValue);
        _defaultValues.Add(defaultValue);
        // The plain list raises no change notifications, so the grid must be told to reload.
        gridProperties.RefreshDataSource();
      }
    }

    private void EditProperty_Click(object sender, EventArgs e)
    {
      if (_defaultValue == null)
        return;

      var properties = GetUnusedProperties();
      // The entry's own property is added back so the edit dialog can keep it; it was excluded by
      // GetUnusedProperties as already used.
      properties.Add(_defaultValue.PropertyDefinition);

      var form = new frmPropertyDefaultValue(_formSettings);
      form.Init(_defaultValue, properties);
      if (form.ShowDialog() == DialogResult.OK)
      {
        // Writes into the same cloned object that the grid shows, so only that row needs
        // redrawing.
        form.Save(_defaultValue);

        viewProperties.RefreshRow(viewProperties.FocusedRowHandle);
      }
    }

    private void DeleteProperty_Click(object sender, EventArgs e)
    {
      if (_defaultValue == null)
        return;

      if (XtraMessageBox.Show(Resources.Msg_ConfirmDeleteDefaultValue, Resources.Msg_TitleQuestion,
        MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
        return;

      // After removal the focused row changes, and UpdateButtonStatus refreshes the button state.
      _defaultValues.Remove(_defaultValue);
      gridProperties.RefreshDataSource();
      UpdateButtonStatus();
    }

    private void OK_Click(object sender, EventArgs e)
    {
      // The caller checks this result from ShowDialog before calling Save.
      DialogResult = DialogResult.OK;
      Close();
    }

    private void Cancel_Click(object sender, EventArgs e)
    {
      DialogResult = DialogResult.Cancel;
      Close();
    }

    #endregion Methods
  }
}
