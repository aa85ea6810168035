/*
 * Presents an options page with two grids, one for symbol definitions and one for testplan types.
 * The grids edit working copies of the lists held by the testplan type settings handler. Init
 * clones both lists from the settings and relinks each cloned type to the cloned symbol with the
 * same Id, so edits to a symbol show up in the type grid. The add, edit and delete buttons open
 * modal dialogs or confirmation boxes and change only the working lists. They are enabled only in
 * admin mode, and Save writes the lists back only while admin mode is on. The splitter position is
 * stored through the form settings handler as soon as it moves.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Base;
using Talratra.Testplan.Common.CommonTolerances.Model;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.Options;
using Talratra.Testplan.Common.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.TestplanTypes.UI
{
    public class uctOptionsTestplanTypes : UserControl, IOptionsControl
    {
        /// <summary>
        /// Settings root supplied by the host; Init looks up the four handlers below from it by
        /// name.
        /// </summary>
        private ISettingsHandler _commonSettings;
        private Settings.SettingsHandler _testplanTypeSetting;
        private CommonTolerances.Settings.SettingsHandler _commonTolerancesSettings;
        private Forms.Settings.SettingsHandler _formSettings;
        private CustomProperties.Settings.SettingsHandler _customPropertySettings;
        /// <summary>
        /// Admin mode starts off; ChangeAdminMode sets it to the value it is passed.
        /// </summary>
        private bool _isAdminModeActive = false;
        /// <summary>
        /// Working copies bound to the grids; Init fills them with clones, and Save hands these
        /// same objects to the settings handler.
        /// </summary>
        private List<SymbolDefinition> _symbols = new List<SymbolDefinition>();
        private List<TestplanType> _testplanTypes = new List<TestplanType>();
        /// <summary>
        /// Layer names offered in the testplan type dialog; this stays an empty list until
        /// InitLayers supplies one, which is kept by reference, not copied.
        /// </summary>
        private List<string> _layers = new List<string>();
        /// <summary>
        /// Object behind the focused row of each grid, or null when the focused row is not a data
        /// row; the focus handlers keep these current and UpdateButtonStatus reads them.
        /// </summary>
        SymbolDefinition _selectedSymbol;
        TestplanType _selectedTestplanType;

        public string DisplayName => Resources.Options_Section_TestplanTypes;
        
        public bool RestartRequired => false;

        public bool SaveOnChange => true;

        public event SettingsChangedHandler SettingsChanged;

        public uctOptionsTestplanTypes()
        {
            InitializeComponent();

            btnAddSymbol.Click += AddSymbol_Click;
            btnEditSymbol.Click += EditSymbol_Click;
            btnDeleteSymbol.Click += DeleteSymbol_Click;
            btnAddTestplanType.Click += AddTestplanType_Click;
            btnEditTestplanType.Click += EditTestplanType_Click;
            btnDeleteTestplanType.Click += DeleteTestplanType_Click;

            viewSymbols.CustomDrawCell += ViewSymbols_CustomDrawCell;
            viewSymbols.FocusedRowChanged += ViewSymbols_FocusedRowChanged;
            viewTestplanTypes.FocusedRowChanged += ViewTestplanType_FocusedRowChanged;
            splitterControl.SplitterMoved += SplitterControl_SplitterMoved;
        }

        /// <summary>
        /// Must run before the buttons are used, since the click handlers read the settings fields
        /// set here. Each handler lookup uses as, so a handler registered under the name with
        /// another type yields null.
        /// </summary>
        public void Init(ISettingsHandler commonSettings)
        {
            _commonSettings = commonSettings;

            //Settings
            _testplanTypeSetting = _commonSettings.GetCustomSettingsHandlerByName(Settings.SettingsHandler.SETTINGSHANDLER_NAME) as Settings.SettingsHandler;
            _commonTolerancesSettings = _commonSettings.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler") as CommonTolerances.Settings.SettingsHandler;
            _formSettings = _commonSettings.GetCustomSettingsHandlerByName("FormSettingsHandler") as Forms.Settings.SettingsHandler;
            _customPropertySettings = _commonSettings.GetCustomSettingsHandlerByName("PropertiesSettingsHandler") as CustomProperties.Settings.SettingsHandler;

            //Splitter Position
            splitterControl.SplitterPosition = _formSettings.LoadSplitterSettings("Testplan.OptionsTestPlantypes.Splitter", 300);

            //Symbols
            _testplanTypeSetting.Symbols.ForEach(s => _symbols.Add(s.Clone()));
            // The grid binds to the working list itself, so later Add and Remove calls need
            // RefreshDataSource before they show. The splitter position set above replaces the
            // designer value with the stored one, or 300 when nothing is stored.
            gridSymbols.DataSource = _symbols;
            //TestplanTypes
            _testplanTypeSetting.TestplanTypes.ForEach(t =>
            {
                var tc = t.Clone();
                _testplanTypes.Add(tc);
                // Relinks the clone to the cloned symbol whose Id matches ignoring case. For
                // example, a type pointing at Id "SYM1" picks up the symbol with Id "sym1", and
                // with no match the reference becomes null. Types and the symbol grid thus share
                // one instance per symbol, so a symbol edit appears in the type grid.
                tc.SymbolDefinition = tc.SymbolDefinition == null ? null : _symbols.FirstOrDefault(s => string.Equals(s.Id, tc.SymbolDefinition.Id, StringComparison.OrdinalIgnoreCase));
            });
            gridTestplanTypes.DataSource = _testplanTypes;

            UpdateButtonStatus();
        }

        public void InitLayers(List<string> layers)
        {
            _layers = layers;
        }

        /// <summary>
        /// Outside admin mode nothing is written, and edits stay only in the working lists.
        /// Otherwise the settings lists are emptied and refilled with the working objects
        /// themselves, then persisted.
        /// </summary>
        public void Save()
        {
            if (!_isAdminModeActive)
                return;

            _testplanTypeSetting.Symbols.Clear();
            _testplanTypeSetting.Symbols.AddRange(_symbols);
            _testplanTypeSetting.TestplanTypes.Clear();
            _testplanTypeSetting.TestplanTypes.AddRange(_testplanTypes);

            _testplanTypeSetting.Save();
        }

        /// <summary>
        /// Buttons follow the new mode at once, while Save checks the flag only at the moment it
        /// runs.
        /// </summary>
        public void ChangeAdminMode(bool enabled)
        {
            _isAdminModeActive = enabled;
            UpdateButtonStatus();
        }

        public void NotifySettingsChanged(EnumOptionChangedSource source)
        {
        }

        public void OnDisplayed()
        {
        }

        /// <summary>
        /// Add buttons need only admin mode, and edit and delete also need a focused row. A
        /// testplan type can be deleted only when its Key is non-empty. For example, in admin mode
        /// with a focused type whose Key is "", edit is enabled but delete stays disabled.
        /// </summary>
        private void UpdateButtonStatus()
        {
            btnAddTestplanType.Enabled = _isAdminModeActive;
            btnEditTestplanType.Enabled = _isAdminModeActive && _selectedTestplanType != null;
            btnDeleteTestplanType.Enabled = _isAdminModeActive && _selectedTestplanType != null && !string.IsNullOrEmpty(_selectedTestplanType.Key);
            btnAddSymbol.Enabled = _isAdminModeActive;
            btnEditSymbol.Enabled = _isAdminModeActive && _selectedSymbol != null;
            btnDeleteSymbol.Enabled = _isAdminModeActive && _selectedSymbol != null;
        }

        /// <summary>
        /// The color column has no FieldName, so its cell is painted here. The whole cell is filled
        /// with the symbol's Color, the text is cleared, and Handled suppresses the default
        /// drawing.
        /// </summary>
        private void ViewSymbols_CustomDrawCell(object sender, RowCellCustomDrawEventArgs e)
        {
            if (e.Column.Name == "colSymbolColor")
            {
                var symbol = viewSymbols.GetRow(e.RowHandle) as SymbolDefinition;
                e.Cache.FillRectangle(symbol.Color, e.Bounds);
                e.DisplayText = "";
                e.Handled = true;
            }
        }

        private void ViewSymbols_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            // Reset first, so a focus move onto a non-data row leaves no earlier symbol enabling
            // edit or delete.
            _selectedSymbol = null;
            if (viewSymbols.IsDataRow(e.FocusedRowHandle))
            {
                _selectedSymbol = viewSymbols.GetRow(e.FocusedRowHandle) as SymbolDefinition;
            }
            UpdateButtonStatus();
        }

        private void ViewTestplanType_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            // Same reset pattern for testplan types; the Key check in UpdateButtonStatus then
            // decides whether delete is offered.
            _selectedTestplanType = null;
            if (viewTestplanTypes.IsDataRow(e.FocusedRowHandle))
            {
                _selectedTestplanType = viewTestplanTypes.GetRow(e.FocusedRowHandle) as TestplanType;
            }
            UpdateButtonStatus();
        }

        private void AddSymbol_Click(object sender, EventArgs e)
        {
            var dialog = new frmSymbolDefinition(_formSettings);
            // Only common property definitions whose test step type is Undefined are offered to
            // the symbol dialog.
            dialog.Init(_customPropertySettings.CommonPropertyDefinitions.Where(p => p.TestStepType == EnumTestStepType.Undefined).ToList());
            if (dialog.ShowDialog() == DialogResult.OK)
            {
                // A new symbol is created only after OK; the dialog fills it, and cancelling
                // leaves the list unchanged.
                var newsymbol = new SymbolDefinition();
                dialog.Save(newsymbol);
                _symbols.Add(newsymbol);
                gridSymbols.RefreshDataSource();
            }
        }

        private void DeleteSymbol_Click(object sender, EventArgs e)
        {
            if (_selectedSymbol == null)
                return;

            // A symbol still used by any testplan type, matched by Id ignoring case, cannot be
            // removed. This keeps every type's symbol present in the list that Save writes.
            if (_testplanTypes.Any(t => t.SymbolDefinition != null && string.Equals(t.SymbolDefinition.Id, _selectedSymbol.Id, StringComparison.OrdinalIgnoreCase)))
            {
                XtraMessageBox.Show(Resources.Msg_Error_DeleteSymbol, Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            if (XtraMessageBox.Show(Resources.Msg_ConfirmDeleteSymbol, Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;

            // Reached only after the user answers Yes; button states are recomputed because the
            // removed object may still be the tracked selection.
            _symbols.Remove(_selectedSymbol);
            gridSymbols.RefreshDataSource();

            UpdateButtonStatus();
        }

        private void EditSymbol_Click(object sender, EventArgs e)
        {
            if (_selectedSymbol == null)
                return;

            var dialog = new frmSymbolDefinition(_formSettings);
            dialog.Init(_selectedSymbol, _customPropertySettings.CommonPropertyDefinitions.Where(p => p.TestStepType == EnumTestStepType.Undefined).ToList());
            if (dialog.ShowDialog() == DialogResult.OK)
            {
                // The dialog writes into the selected instance in place. Testplan types share that
                // instance, so the type grid is refreshed as well, since its symbol column shows
                // SymbolDefinition.DisplayName.
                dialog.Save(_selectedSymbol);
                viewSymbols.RefreshRow(viewSymbols.FocusedRowHandle);

                gridTestplanTypes.RefreshDataSource();
            }
        }

        private void AddTestplanType_Click(object sender, EventArgs e)
        {
            // The type dialog is given the symbol list to choose from, so adding is refused while
            // that list is empty.
            if (!_symbols.Any())
            {
                XtraMessageBox.Show(Resources.Msg_Error_NoSymbol, Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            var dialog = new frmTestplanType(_formSettings);
            dialog.Init(_layers, _symbols, _commonTolerancesSettings.CommonToleranceClasses);
            if (dialog.ShowDialog() == DialogResult.OK)
            {
                var tt = new TestplanType();
                dialog.Save(tt);
                // The key comes from the settings handler after the dialog has saved, so it
                // replaces any Key the dialog set.
                tt.Key = _testplanTypeSetting.GetNextTestplanTypeKey();
                _testplanTypes.Add(tt);

                gridTestplanTypes.RefreshDataSource();
            }
        }

        private void EditTestplanType_Click(object sender, EventArgs e)
        {
            if (_selectedTestplanType == null)
                return;

            var dialog = new frmTestplanType(_formSettings);
            dialog.Init(_selectedTestplanType, _layers, _symbols, _commonTolerancesSettings.CommonToleranceClasses);
            if (dialog.ShowDialog() == DialogResult.OK)
            {
                // The selected type is changed in place and only its row is redrawn; this method
                // does not assign a Key.
                dialog.Save(_selectedTestplanType);

                viewTestplanTypes.RefreshRow(viewTestplanTypes.FocusedRowHandle);
            }
        }

        private void DeleteTestplanType_Click(object sender, EventArgs e)
        {
            if (_selectedTestplanType == null)
                return;

            if (XtraMessageBox.Show(Resources.Msg_ConfirmDeleteTestplanType, Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;

            // Removed only after the user confirms with Yes.
            _testplanTypes.Remove(_selectedTestplanType);
            gridTestplanTypes.RefreshDataSource();

            UpdateButtonStatus();
        }

        private void SplitterControl_SplitterMoved(object sender, EventArgs e)
        {
            // Stored at once, whether or not admin mode is on and independent of Save, under the
            // same key that Init reads.
            _formSettings.SaveSplitterSettings("Testplan.OptionsTestPlantypes.Splitter", splitterControl.SplitterPosition);
        }

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(uctOptionsTestplanTypes));
            this.splitterControl = new DevExpress.XtraEditors.SplitContainerControl();
            this.grpTestplanTypes = new DevExpress.XtraEditors.GroupControl();
            this.tlpTesplanTypes = new System.Windows.Forms.TableLayoutPanel();
            this.gridTestplanTypes = new DevExpress.XtraGrid.GridControl();
            this.viewTestplanTypes = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colDisplayName = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colLayer = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colToleranceClass = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colSymbol = new DevExpress.XtraGrid.Columns.GridColumn();
            this.btnAddTestplanType = new DevExpress.XtraEditors.SimpleButton();
            this.btnEditTestplanType = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteTestplanType = new DevExpress.XtraEditors.SimpleButton();
            this.grpSymbols = new DevExpress.XtraEditors.GroupControl();
            this.tlpSymbols = new System.Windows.Forms.TableLayoutPanel();
            this.btnAddSymbol = new DevExpress.XtraEditors.SimpleButton();
            this.btnEditSymbol = new DevExpress.XtraEditors.SimpleButton();
            this.btnDeleteSymbol = new DevExpress.XtraEditors.SimpleButton();
            this.gridSymbols = new DevExpress.XtraGrid.GridControl();
            this.viewSymbols = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colSymbolDisplayName = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colSymbolShape = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colSymbolColor = new DevExpress.XtraGrid.Columns.GridColumn();
            ((System.ComponentModel.ISupportInitialize)(this.splitterControl)).BeginInit();
            this.splitterControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpTestplanTypes)).BeginInit();
            this.grpTestplanTypes.SuspendLayout();
            this.tlpTesplanTypes.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridTestplanTypes)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.viewTestplanTypes)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpSymbols)).BeginInit();
            this.grpSymbols.SuspendLayout();
            this.tlpSymbols.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridSymbols)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.viewSymbols)).BeginInit();
            this.SuspendLayout();
            // 
            // splitterControl
            // 
            resources.ApplyResources(this.splitterControl, "splitterControl");
            this.splitterControl.Horizontal = false;
            this.splitterControl.Name = "splitterControl";
            // 
            // splitterControl.Panel1
            // 
            this.splitterControl.Panel1.Controls.Add(this.grpTestplanTypes);
            resources.ApplyResources(this.splitterControl.Panel1, "splitterControl.Panel1");
            // 
            // splitterControl.Panel2
            // 
            this.splitterControl.Panel2.Controls.Add(this.grpSymbols);
            resources.ApplyResources(this.splitterControl.Panel2, "splitterControl.Panel2");
            this.splitterControl.SplitterPosition = 243;
            // 
            // grpTestplanTypes
            // 
            this.grpTestplanTypes.Controls.Add(this.tlpTesplanTypes);
            resources.ApplyResources(this.grpTestplanTypes, "grpTestplanTypes");
            this.grpTestplanTypes.Name = "grpTestplanTypes";
            // 
            // tlpTesplanTypes
            // 
            resources.ApplyResources(this.tlpTesplanTypes, "tlpTesplanTypes");
            this.tlpTesplanTypes.Controls.Add(this.gridTestplanTypes, 1, 1);
            this.tlpTesplanTypes.Controls.Add(this.btnAddTestplanType, 3, 1);
            this.tlpTesplanTypes.Controls.Add(this.btnEditTestplanType, 3, 2);
            this.tlpTesplanTypes.Controls.Add(this.btnDeleteTestplanType, 3, 3);
            this.tlpTesplanTypes.Name = "tlpTesplanTypes";
            // 
            // gridTestplanTypes
            // 
            resources.ApplyResources(this.gridTestplanTypes, "gridTestplanTypes");
            this.gridTestplanTypes.MainView = this.viewTestplanTypes;
            this.gridTestplanTypes.Name = "gridTestplanTypes";
            this.tlpTesplanTypes.SetRowSpan(this.gridTestplanTypes, 4);
            this.gridTestplanTypes.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.viewTestplanTypes});
            // 
            // viewTestplanTypes
            // 
            this.viewTestplanTypes.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colDisplayName,
            this.colLayer,
            this.colToleranceClass,
            this.colSymbol});
            this.viewTestplanTypes.GridControl = this.gridTestplanTypes;
            this.viewTestplanTypes.Name = "viewTestplanTypes";
            this.viewTestplanTypes.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.True;
            this.viewTestplanTypes.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.True;
            this.viewTestplanTypes.OptionsBehavior.Editable = false;
            this.viewTestplanTypes.OptionsCustomization.AllowColumnMoving = false;
            this.viewTestplanTypes.OptionsCustomization.AllowColumnResizing = false;
            this.viewTestplanTypes.OptionsCustomization.AllowFilter = false;
            this.viewTestplanTypes.OptionsCustomization.AllowGroup = false;
            this.viewTestplanTypes.OptionsMenu.EnableColumnMenu = false;
            this.viewTestplanTypes.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.viewTestplanTypes.OptionsView.ShowGroupPanel = false;
            this.viewTestplanTypes.OptionsView.ShowIndicator = false;
            // 
            // colDisplayName
            // 
            resources.ApplyResources(this.colDisplayName, "colDisplayName");
            this.colDisplayName.FieldName = "DisplayName";
            this.colDisplayName.Name = "colDisplayName";
            // 
            // colLayer
            // 
            resources.ApplyResources(this.colLayer, "colLayer");
            this.colLayer.FieldName = "Layer";
            this.colLayer.Name = "colLayer";
            // 
            // colToleranceClass
            // 
            resources.ApplyResources(this.colToleranceClass, "colToleranceClass");
            this.colToleranceClass.FieldName = "DefaultToleranceClass.Name";
            this.colToleranceClass.Name = "colToleranceClass";
            // 
            // colSymbol
            // 
            resources.ApplyResources(this.colSymbol, "colSymbol");
            this.colSymbol.FieldName = "SymbolDefinition.DisplayName";
            this.colSymbol.Name = "colSymbol";
            // 
            // btnAddTestplanType
            // 
            resources.ApplyResources(this.btnAddTestplanType, "btnAddTestplanType");
            this.btnAddTestplanType.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnAddTestplanType.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnAddTestplanType.Name = "btnAddTestplanType";
            // 
            // btnEditTestplanType
            // 
            resources.ApplyResources(this.btnEditTestplanType, "btnEditTestplanType");
            this.btnEditTestplanType.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEditTestplanType.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnEditTestplanType.Name = "btnEditTestplanType";
            // 
            // btnDeleteTestplanType
            // 
            resources.ApplyResources(this.btnDeleteTestplanType, "btnDeleteTestplanType");
            this.btnDeleteTestplanType.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDeleteTestplanType.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnDeleteTestplanType.Name = "btnDeleteTestplanType";
            // 
            // grpSymbols
            // 
            this.grpSymbols.Controls.Add(this.tlpSymbols);
            resources.ApplyResources(this.grpSymbols, "grpSymbols");
            this.grpSymbols.Name = "grpSymbols";
            // 
            // tlpSymbols
            // 
            resources.ApplyResources(this.tlpSymbols, "tlpSymbols");
            this.tlpSymbols.Controls.Add(this.btnAddSymbol, 3, 1);
            this.tlpSymbols.Controls.Add(this.btnEditSymbol, 3, 2);
            this.tlpSymbols.Controls.Add(this.btnDeleteSymbol, 3, 3);
            this.tlpSymbols.Controls.Add(this.gridSymbols, 1, 1);
            this.tlpSymbols.Name = "tlpSymbols";
            // 
            // btnAddSymbol
            // 
            resources.ApplyResources(this.btnAddSymbol, "btnAddSymbol");
            this.btnAddSymbol.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.plus_16;
            this.btnAddSymbol.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnAddSymbol.Name = "btnAddSymbol";
            // 
            // btnEditSymbol
            // 
            resources.ApplyResources(this.btnEditSymbol, "btnEditSymbol");
            this.btnEditSymbol.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.pencil_16;
            this.btnEditSymbol.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnEditSymbol.Name = "btnEditSymbol";
            // 
            // btnDeleteSymbol
            // 
            resources.ApplyResources(this.btnDeleteSymbol, "btnDeleteSymbol");
            this.btnDeleteSymbol.ImageOptions.Image = global::Talratra.Testplan.Common.Properties.Resources.minus_16;
            this.btnDeleteSymbol.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnDeleteSymbol.Name = "btnDeleteSymbol";
            // 
            // gridSymbols
            // 
            resources.ApplyResources(this.gridSymbols, "gridSymbols");
            this.gridSymbols.MainView = this.viewSymbols;
            this.gridSymbols.Name = "gridSymbols";
            this.tlpSymbols.SetRowSpan(this.gridSymbols, 4);
            this.gridSymbols.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.viewSymbols});
            // 
            // viewSymbols
            // 
            this.viewSymbols.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colSymbolDisplayName,
            this.colSymbolShape,
            this.colSymbolColor});
            this.viewSymbols.GridControl = this.gridSymbols;
            this.viewSymbols.Name = "viewSymbols";
            this.viewSymbols.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.True;
            this.viewSymbols.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.True;
            this.viewSymbols.OptionsBehavior.Editable = false;
            this.viewSymbols.OptionsCustomization.AllowColumnMoving = false;
            this.viewSymbols.OptionsCustomization.AllowColumnResizing = false;
            this.viewSymbols.OptionsCustomization.AllowFilter = false;
            this.viewSymbols.OptionsCustomization.AllowGroup = false;
            this.viewSymbols.OptionsCustomization.AllowSort = false;
            this.viewSymbols.OptionsDetail.AllowZoomDetail = false;
            this.viewSymbols.OptionsDetail.EnableMasterViewMode = false;
            this.viewSymbols.OptionsDetail.ShowDetailTabs = false;
            this.viewSymbols.OptionsDetail.SmartDetailExpand = false;
            this.viewSymbols.OptionsMenu.EnableColumnMenu = false;
            this.viewSymbols.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.viewSymbols.OptionsView.ShowGroupPanel = false;
            this.viewSymbols.OptionsView.ShowIndicator = false;
            // 
            // colSymbolDisplayName
            // 
            resources.ApplyResources(this.colSymbolDisplayName, "colSymbolDisplayName");
            this.colSymbolDisplayName.FieldName = "DisplayName";
            this.colSymbolDisplayName.Name = "colSymbolDisplayName";
            // 
            // colSymbolShape
            // 
            resources.ApplyResources(this.colSymbolShape, "colSymbolShape");
            this.colSymbolShape.FieldName = "SymbolType.DisplayName";
            this.colSymbolShape.Name = "colSymbolShape";
            // 
            // colSymbolColor
            // 
            resources.ApplyResources(this.colSymbolColor, "colSymbolColor");
            this.colSymbolColor.Name = "colSymbolColor";
            // 
            // uctOptionsTestplanTypes
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.splitterControl);
            this.Name = "uctOptionsTestplanTypes";
            ((System.ComponentModel.ISupportInitialize)(this.splitterControl)).EndInit();
            this.splitterControl.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grpTestplanTypes)).EndInit();
            this.grpTestplanTypes.ResumeLayout(false);
            this.tlpTesplanTypes.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridTestplanTypes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.viewTestplanTypes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpSymbols)).EndInit();
            this.grpSymbols.ResumeLayout(false);
            this.tlpSymbols.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridSymbols)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.viewSymbols)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.ComponentModel.IContainer components = null;
        private SplitContainerControl splitterControl;
        private GroupControl grpTestplanTypes;
        private System.Windows.Forms.TableLayoutPanel tlpTesplanTypes;
        private DevExpress.XtraGrid.GridControl gridTestplanTypes;
        private DevExpress.XtraGrid.Views.Grid.GridView viewTestplanTypes;
        private GroupControl grpSymbols;
        private DevExpress.XtraGrid.Columns.GridColumn colDisplayName;
        private DevExpress.XtraGrid.Columns.GridColumn colLayer;
        private DevExpress.XtraGrid.Columns.GridColumn colToleranceClass;
        private DevExpress.XtraGrid.Columns.GridColumn colSymbol;
        private SimpleButton btnAddTestplanType;
        private SimpleButton btnEditTestplanType;
        private SimpleButton btnDeleteTestplanType;
        private System.Windows.Forms.TableLayoutPanel tlpSymbols;
        private SimpleButton btnAddSymbol;
        private SimpleButton btnEditSymbol;
        private SimpleButton btnDeleteSymbol;
        private DevExpress.XtraGrid.GridControl gridSymbols;
        private DevExpress.XtraGrid.Views.Grid.GridView viewSymbols;
        private DevExpress.XtraGrid.Columns.GridColumn colSymbolDisplayName;
        private DevExpress.XtraGrid.Columns.GridColumn colSymbolShape;
        /// <summary>
        /// Has no FieldName; its cells are drawn by ViewSymbols_CustomDrawCell, which finds this
        /// column by its Name.
        /// </summary>
        private DevExpress.XtraGrid.Columns.GridColumn colSymbolColor;
    }
}
