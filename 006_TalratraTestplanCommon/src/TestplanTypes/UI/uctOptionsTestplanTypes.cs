/*
 * Options page in which an administrator maintains two linked lists: symbol definitions (name,
 * shape, colour) and testplan types, each of which may point to one symbol. Init clones both lists
 * out of the testplan-type settings handler and binds the copies to two read-only grids. Each
 * type's symbol reference is re-linked to the matching cloned symbol, so both grids share the same
 * symbol instances. Add, edit and delete buttons change only these local lists, through modal
 * dialogs. Save writes them back to the settings handler, and only while admin mode is on.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Base;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Options;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.TestplanTypes.Settings;

namespace Talratra.Testplan.Common.TestplanTypes.UI
{
    /// <summary>
    /// Control für die Einstellung von verschiedenen Darstellungsoptionen von Messung.
    /// </summary>
    public class uctOptionsTestplanTypes : UserControl, IOptionsControl
    {
        #region Fields

        /// <summary>
        /// Kept only so Init can look up the other settings handlers by name.
        /// </summary>
        private ISettingsHandler _commonSettings;                                   // shared settings: needed to retrieve required settings handlers
        private SettingsHandler _testplanTypeSetting;                               // settings handler: artny symbols / testplan types
        private CommonTolerances.Settings.SettingsHandler _commonTolerancesSettings;// settings handler: retrieve non-variable tolerances for selection box
        private Forms.Settings.SettingsHandler _formSettings;                       // settings handler: font of dialog
        private CustomProperties.Settings.SettingsHandler _customPropertySettings;  // settings handler: retieve custom properties as possible settings for symbols
        private bool _isAdminModeActive = false;                                   // edit are of control is disabled except in AdminMode
        /// <summary>
        /// Working copies edited by the buttons. They reach the settings handler only when Save
        /// runs. Each testplan type's SymbolDefinition points to an instance in _symbols, not to
        /// the stored originals.
        /// </summary>
        private List<SymbolDefinition> _symbols = new List<SymbolDefinition>();     // local data model of symbols
        private List<TestplanType> _testplanTypes = new List<TestplanType>();       // localt data model of testplan types
        private List<string> _layers = new List<string>();                          // layer names
        /// <summary>
        /// Set by the grids' FocusedRowChanged handlers and read by UpdateButtonStatus and the
        /// edit/delete handlers. It is null when no data row is focused.
        /// </summary>
        private SymbolDefinition _selectedSymbol;                                   // selected symbol in dialog
        private TestplanType _selectedTestplanType;                                 // selected testplan type in dialog

        #endregion

        #region Designer Fields

        /// <summary>
        /// Designer container released in Dispose. InitializeComponent never assigns it here, so it
        /// stays null unless something else sets it.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.TableLayoutPanel tlpMain;
        private System.Windows.Forms.GroupBox grpTestplanTypes;
        private System.Windows.Forms.TableLayoutPanel tlpTesplanTypes;
        private DevExpress.XtraGrid.GridControl gridTestplanTypes;
        private DevExpress.XtraGrid.Views.Grid.GridView viewTestplanTypes;
        private System.Windows.Forms.GroupBox grpSymbols;
        private DevExpress.XtraGrid.Columns.GridColumn colDisplayName;
        private DevExpress.XtraGrid.Columns.GridColumn colLayer;
        private DevExpress.XtraGrid.Columns.GridColumn colToleranceClass;
        private DevExpress.XtraGrid.Columns.GridColumn colSymbol;
        private System.Windows.Forms.Button btnAddTestplanType;
        private System.Windows.Forms.Button btnEditTestplanType;
        private System.Windows.Forms.Button btnDeleteTestplanType;
        private System.Windows.Forms.TableLayoutPanel tlpSymbols;
        private System.Windows.Forms.Button btnAddSymbol;
        private System.Windows.Forms.Button btnEditSymbol;
        private System.Windows.Forms.Button btnDeleteSymbol;
        private DevExpress.XtraGrid.GridControl gridSymbols;
        private DevExpress.XtraGrid.Views.Grid.GridView viewSymbols;
        private DevExpress.XtraGrid.Columns.GridColumn colSymbolDisplayName;
        private DevExpress.XtraGrid.Columns.GridColumn colSymbolShape;
        private DevExpress.XtraGrid.Columns.GridColumn colSymbolColor;

        #endregion

        #region Init

        /// <summary>
        /// Constructor
        /// </summary>
        public uctOptionsTestplanTypes()
        {
            // Event handlers are attached after InitializeComponent because the buttons and views
            // do not exist before it has run.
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
        }

        #endregion

        #region IOptionsControl Implementation

        /// <summary>
        /// Name des Optionsbereiches im Options-Dialog
        /// </summary>
        public string DisplayName => Properties.Resources.Options_Section_TestplanTypes;

        /// <summary>
        /// Indiziert, ob nach einer Änderung ein Neustart der Applikation notwendig ist.
        /// </summary>
        public bool RestartRequired => false;

        /// <summary>
        /// Indiziert, ob nach einwer Änderung die Einstellungen sofort gespeichert werde sollen.
        /// </summary>
        public bool SaveOnChange => true;

        /// <summary>
        /// EventHandler wird aufgerufen, wenn sich die Einstellungen ändern.
        /// Wird vom Control aufgerufen.
        /// </summary>
        public event SettingsChangedHandler SettingsChanged;
        
        /// <summary>
        /// Initialisiert das Options-Control mit den Einstellungen aus CommonSettings.
        /// </summary>
        /// <param name="commonSettings"></param>
        public void Init(ISettingsHandler commonSettings)
        {
            _commonSettings = commonSettings;
            // Each handler is looked up by name and cast with as, so a handler that is missing or
            // of another type is stored as null.
            _testplanTypeSetting = _commonSettings.GetCustomSettingsHandlerByName(SettingsHandler.SETTINGSHANDLER_NAME) as SettingsHandler;
            _commonTolerancesSettings = _commonSettings.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler") as CommonTolerances.Settings.SettingsHandler;
            _formSettings = _commonSettings.GetCustomSettingsHandlerByName("FormSettingsHandler") as Forms.Settings.SettingsHandler;
            _customPropertySettings = _commonSettings.GetCustomSettingsHandlerByName("PropertiesSettingsHandler") as CustomProperties.Settings.SettingsHandler;
            
            // symbol list
            _testplanTypeSetting.Symbols.ForEach(s =>
            {
                // Cloning means the grids edit copies, and the settings handler's own lists stay
                // unchanged until Save.
                _symbols.Add(s.Clone());
            });
            gridSymbols.DataSource = _symbols;

            // testplan type list
            _testplanTypeSetting.TestplanTypes.ForEach(t =>
            {
                var clonedType = t.Clone();
                _testplanTypes.Add(clonedType);
                // Re-links the clone to the cloned symbol with the same Id, compared
                // case-insensitively. Example: a type whose symbol has Id "abc" is linked to the
                // cloned symbol with Id "ABC". If no cloned symbol matches, the reference becomes
                // null.
                clonedType.SymbolDefinition = clonedType.SymbolDefinition == null ? null : _symbols.FirstOrDefault(s => string.Equals(s.Id, clonedType.SymbolDefinition.Id, StringComparison.OrdinalIgnoreCase));
            });
            gridTestplanTypes.DataSource = _testplanTypes;

            // Sets every button from the current admin flag and selections; in non-admin mode the
            // add buttons stay disabled.
            UpdateButtonStatus();
        }

        /// <summary>
        /// Init layer list to be used in selection box
        /// </summary>
        /// <param name="layers">Layer names</param>
        public void InitLayers(List<string> layers)
        {
            // Keeps the caller's list itself; it is passed on unchanged to the testplan type
            // dialog.
            _layers = layers;
        }

        /// <summary>
        /// Die verschiedenen Einstellungen speichern.
        /// Aufgerufen nach Klick auf Ok oder Anwenden.
        /// </summary>
        public void Save()
        {
            // Outside admin mode nothing is written, even if the lists were changed.
            if (!_isAdminModeActive) return;

            _testplanTypeSetting.Symbols.Clear();
            // The settings lists receive the same object instances as the local lists, so the
            // settings handler and this control share them from here on.
            _testplanTypeSetting.Symbols.AddRange(_symbols);

            _testplanTypeSetting.TestplanTypes.Clear();
            _testplanTypeSetting.TestplanTypes.AddRange(_testplanTypes);
            _testplanTypeSetting.Save();
        }

        /// <summary>
        /// Aktiviert / Deaktivert den Admin-Modus.
        /// </summary>
        /// <param name="enabled"></param>
        public void ChangeAdminMode(bool enabled)
        {
            // Only the flag and the buttons change; the lists themselves are not reloaded.
            _isAdminModeActive = enabled;
            UpdateButtonStatus();
        }

        /// <summary>
        /// Wird aufgerufen, um anzuzeigen, daß sich die gemeinsamen Einstellungen geändert haben.
        /// Ermöglicht das Update von abhängigen Einstellungen.
        /// </summary>
        /// <param name="source">Änderungsquelle</param>
        public void NotifySettingsChanged(Common.Options.EnumOptionChangedSource source)
        {
        }

        /// <summary>
        /// Wird aufgerufen, wenn die Options-Steuerung angezeigt wird.
        /// </summary>
        public void OnDisplayed()
        {
        }

        #endregion

        #region Internal Methods

        /// <summary>
        /// Edit and delete need a focused row as well as admin mode. A testplan type can be deleted
        /// only if its Key is non-empty, so the delete button stays disabled for a type without a
        /// Key.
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

        #endregion

        #region Event Handler

        /// <summary>
        /// Draws symbol color as filled rectangle in grid list
        /// </summary>
        private void ViewSymbols_CustomDrawCell(object sender, DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs e)
        {
            // The colour column has no FieldName, so this drawing code is the only thing that
            // fills its cells.
            if (e.Column.Name == "colSymbolColor")
            {
                var symb = viewSymbols.GetRow(e.RowHandle) as SymbolDefinition;
                e.Cache.FillRectangle(symb.Color, e.Bounds);
                // Clearing the text and setting Handled stops the grid from drawing its default
                // cell content over the rectangle.
                e.DisplayText = "";
                e.Handled = true;
            }

        }

        /// <summary>
        /// Focused symbol changed
        /// </summary>
        private void ViewSymbols_FocusedRowChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs e)
        {
            // Reset first, so focus on a row that is not a data row, or no focus at all, leaves no
            // stale selection.
            _selectedSymbol = null;

            if (viewSymbols.IsDataRow(e.FocusedRowHandle))
            {
                _selectedSymbol = viewSymbols.GetRow(e.FocusedRowHandle) as SymbolDefinition;
            }

            UpdateButtonStatus();
        }

        /// <summary>
        /// Focused testplan type changed
        /// </summary>
        private void ViewTestplanType_FocusedRowChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs e)
        {
            _selectedTestplanType = null;
            if (viewTestplanTypes.IsDataRow(e.FocusedRowHandle))
            {
                _selectedTestplanType = viewTestplanTypes.GetRow(e.FocusedRowHandle) as TestplanType;
            }

            UpdateButtonStatus();
        }

        /// <summary>
        /// Show add symbol dialog
        /// </summary>
        private void AddSymbol_Click(object sender, EventArgs e)
        {
            var dlg = new frmSymbolDefinition(_formSettings);
            // Only custom property definitions whose TestStepType is Undefined are offered to the
            // symbol dialog.
            dlg.Init(_customPropertySettings.CommonPropertyDefinitions.Where(p => p.TestStepType == EnumTestStepType.Undefined).ToList());
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                var symbol = new SymbolDefinition();
                dlg.Save(symbol);

                // The new symbol is created and added only when the dialog returns OK. Cancelling
                // leaves the list unchanged.
                _symbols.Add(symbol);
                gridSymbols.RefreshDataSource();
            }
        }

        /// <summary>
        /// Delete symbol if it is not linked by a testplan type
        /// </summary>
        private void DeleteSymbol_Click(object sender, EventArgs e)
        {
            if (_selectedSymbol == null) return;

            // do not delete a symbol that is still used!
            if (_testplanTypes.Any(t => t.SymbolDefinition != null && string.Equals(t.SymbolDefinition.Id, _selectedSymbol.Id, StringComparison.OrdinalIgnoreCase)))
            {
                XtraMessageBox.Show(Properties.Resources.Msg_Error_DeleteSymbol, Properties.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            if (XtraMessageBox.Show(Properties.Resources.Msg_ConfirmDeleteSymbol, Properties.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
            {
                return;
            }

            // Remove uses the list's own equality on the selected instance. The grid may keep the
            // focused handle, so the selection is read again here.
            _symbols.Remove(_selectedSymbol);
            gridSymbols.RefreshDataSource();
            // If no row remains to be returned, the as cast gives null, and the edit and delete
            // buttons are then disabled.
            _selectedSymbol = viewSymbols.GetRow(viewSymbols.FocusedRowHandle) as SymbolDefinition;
            UpdateButtonStatus();
        }

        /// <summary>
        /// Edit existing symbol definition
        /// </summary>
        private void EditSymbol_Click(object sender, EventArgs e)
        {
            if (_selectedSymbol == null) return;

            var dlg = new frmSymbolDefinition(_formSettings);
            dlg.Init(_selectedSymbol, _customPropertySettings.CommonPropertyDefinitions.Where(p => p.TestStepType == EnumTestStepType.Undefined).ToList());
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                // The dialog writes into the shared instance, so every testplan type linked to
                // this symbol sees the change at once.
                dlg.Save(_selectedSymbol);

                viewSymbols.RefreshRow(viewSymbols.FocusedRowHandle);
                // The testplan-type grid shows SymbolDefinition.DisplayName through the shared
                // instances, so it is refreshed as well to show the edited name.
                gridTestplanTypes.RefreshDataSource();
            }
        }

        /// <summary>
        /// Add new testplan type
        /// </summary>
        private void AddTestplanType_Click(object sender, EventArgs e)
        {
            // A testplan type cannot be created while the symbol list is empty, because the dialog
            // needs symbols to choose from.
            if (!_symbols.Any())
            {
                XtraMessageBox.Show(Properties.Resources.Msg_Error_NoSymbol, Properties.Resources.Msg_TitleError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            var dlg = new frmTestplanType(_formSettings);
            dlg.Init(_layers, _symbols, _commonTolerancesSettings.CommonToleranceClasses);
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                var testplanType = new TestplanType();
                dlg.Save(testplanType);

                // The Key comes from the settings handler after the dialog has saved its values.
                // Any Key the dialog set is therefore overwritten.
                testplanType.Key = _testplanTypeSetting.GetNextTestplanTypeKey();
                _testplanTypes.Add(testplanType);
                gridTestplanTypes.RefreshDataSource();
            }
        }

        /// <summary>
        /// Edit existing item in list of testplan types
        /// </summary>
        private void EditTestplanType_Click(object sender, EventArgs e)
        {
            if (_selectedTestplanType == null) return;

            var dlg = new frmTestplanType(_formSettings);
            dlg.Init(_selectedTestplanType, _layers, _symbols, _commonTolerancesSettings.CommonToleranceClasses);
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                // Edits the instance in _testplanTypes in place, so only the focused row needs
                // repainting.
                dlg.Save(_selectedTestplanType);
                viewTestplanTypes.RefreshRow(viewTestplanTypes.FocusedRowHandle);
            }
        }

        /// <summary>
        /// Delete existing item in list of testplan types
        /// </summary>
        private void DeleteTestplanType_Click(object sender, EventArgs e)
        {
            if (_selectedTestplanType == null) return;

            if (XtraMessageBox.Show(Properties.Resources.Msg_ConfirmDeleteTestplanType, Properties.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
            {
                return;
            }

            // A deleted type's symbol stays in _symbols, and the symbol can be deleted afterwards
            // once no other type links it.
            _testplanTypes.Remove(_selectedTestplanType);
            gridTestplanTypes.RefreshDataSource();
            _selectedTestplanType = viewTestplanTypes.GetRow(viewTestplanTypes.FocusedRowHandle) as TestplanType;
            UpdateButtonStatus();
        }

        #endregion

        #region Designer

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // Standard designer cleanup: the container's components are released only on an
            // explicit dispose, not from a finalizer.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout: each group has a grid in column 0 spanning five rows, with add, edit
        /// and delete buttons in column 1. Both views are non-editable, with customizing turned
        /// off, so all changes go through the dialogs. Columns bind nested paths such as
        /// DefaultToleranceClass.Name and SymbolDefinition.DisplayName. The colour column has no
        /// binding.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(uctOptionsTestplanTypes));
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.grpTestplanTypes = new System.Windows.Forms.GroupBox();
            this.tlpTesplanTypes = new System.Windows.Forms.TableLayoutPanel();
            this.gridTestplanTypes = new DevExpress.XtraGrid.GridControl();
            this.viewTestplanTypes = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colDisplayName = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colLayer = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colToleranceClass = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colSymbol = new DevExpress.XtraGrid.Columns.GridColumn();
            this.btnAddTestplanType = new System.Windows.Forms.Button();
            this.btnEditTestplanType = new System.Windows.Forms.Button();
            this.btnDeleteTestplanType = new System.Windows.Forms.Button();
            this.grpSymbols = new System.Windows.Forms.GroupBox();
            this.tlpSymbols = new System.Windows.Forms.TableLayoutPanel();
            this.btnAddSymbol = new System.Windows.Forms.Button();
            this.btnEditSymbol = new System.Windows.Forms.Button();
            this.btnDeleteSymbol = new System.Windows.Forms.Button();
            this.gridSymbols = new DevExpress.XtraGrid.GridControl();
            this.viewSymbols = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colSymbolDisplayName = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colSymbolShape = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colSymbolColor = new DevExpress.XtraGrid.Columns.GridColumn();
            this.tlpMain.SuspendLayout();
            this.grpTestplanTypes.SuspendLayout();
            this.tlpTesplanTypes.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridTestplanTypes)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.viewTestplanTypes)).BeginInit();
            this.grpSymbols.SuspendLayout();
            this.tlpSymbols.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridSymbols)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.viewSymbols)).BeginInit();
            this.SuspendLayout();
            // 
            // tlpMain
            // 
            resources.ApplyResources(this.tlpMain, "tlpMain");
            this.tlpMain.Controls.Add(this.grpTestplanTypes, 0, 0);
            this.tlpMain.Controls.Add(this.grpSymbols, 0, 1);
            this.tlpMain.Name = "tlpMain";
            // 
            // grpTestplanTypes
            // 
            this.grpTestplanTypes.Controls.Add(this.tlpTesplanTypes);
            resources.ApplyResources(this.grpTestplanTypes, "grpTestplanTypes");
            this.grpTestplanTypes.Name = "grpTestplanTypes";
            this.grpTestplanTypes.TabStop = false;
            // 
            // tlpTesplanTypes
            // 
            resources.ApplyResources(this.tlpTesplanTypes, "tlpTesplanTypes");
            this.tlpTesplanTypes.Controls.Add(this.gridTestplanTypes, 0, 0);
            this.tlpTesplanTypes.Controls.Add(this.btnAddTestplanType, 1, 0);
            this.tlpTesplanTypes.Controls.Add(this.btnEditTestplanType, 1, 1);
            this.tlpTesplanTypes.Controls.Add(this.btnDeleteTestplanType, 1, 2);
            this.tlpTesplanTypes.Name = "tlpTesplanTypes";
            // 
            // gridTestplanTypes
            // 
            resources.ApplyResources(this.gridTestplanTypes, "gridTestplanTypes");
            this.gridTestplanTypes.MainView = this.viewTestplanTypes;
            this.gridTestplanTypes.Name = "gridTestplanTypes";
            this.tlpTesplanTypes.SetRowSpan(this.gridTestplanTypes, 5);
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
            this.viewTestplanTypes.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.viewTestplanTypes.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            this.viewTestplanTypes.OptionsBehavior.Editable = false;
            this.viewTestplanTypes.OptionsCustomization.AllowColumnMoving = false;
            this.viewTestplanTypes.OptionsCustomization.AllowColumnResizing = false;
            this.viewTestplanTypes.OptionsCustomization.AllowFilter = false;
            this.viewTestplanTypes.OptionsCustomization.AllowGroup = false;
            this.viewTestplanTypes.OptionsMenu.EnableColumnMenu = false;
            this.viewTestplanTypes.OptionsView.ShowGroupPanel = false;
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
            this.btnAddTestplanType.Image = Properties.Resources.plus_16;
            this.btnAddTestplanType.Name = "btnAddTestplanType";
            this.btnAddTestplanType.UseVisualStyleBackColor = true;
            // 
            // btnEditTestplanType
            // 
            resources.ApplyResources(this.btnEditTestplanType, "btnEditTestplanType");
            this.btnEditTestplanType.Image = Properties.Resources.pencil_16;
            this.btnEditTestplanType.Name = "btnEditTestplanType";
            this.btnEditTestplanType.UseVisualStyleBackColor = true;
            // 
            // btnDeleteTestplanType
            // 
            resources.ApplyResources(this.btnDeleteTestplanType, "btnDeleteTestplanType");
            this.btnDeleteTestplanType.Image = Properties.Resources.minus_16;
            this.btnDeleteTestplanType.Name = "btnDeleteTestplanType";
            this.btnDeleteTestplanType.UseVisualStyleBackColor = true;
            // 
            // grpSymbols
            // 
            this.grpSymbols.Controls.Add(this.tlpSymbols);
            resources.ApplyResources(this.grpSymbols, "grpSymbols");
            this.grpSymbols.Name = "grpSymbols";
            this.grpSymbols.TabStop = false;
            // 
            // tlpSymbols
            // 
            resources.ApplyResources(this.tlpSymbols, "tlpSymbols");
            this.tlpSymbols.Controls.Add(this.btnAddSymbol, 1, 0);
            this.tlpSymbols.Controls.Add(this.btnEditSymbol, 1, 1);
            this.tlpSymbols.Controls.Add(this.btnDeleteSymbol, 1, 2);
            this.tlpSymbols.Controls.Add(this.gridSymbols, 0, 0);
            this.tlpSymbols.Name = "tlpSymbols";
            // 
            // btnAddSymbol
            // 
            resources.ApplyResources(this.btnAddSymbol, "btnAddSymbol");
            this.btnAddSymbol.Image = Properties.Resources.plus_16;
            this.btnAddSymbol.Name = "btnAddSymbol";
            this.btnAddSymbol.UseVisualStyleBackColor = true;
            // 
            // btnEditSymbol
            // 
            resources.ApplyResources(this.btnEditSymbol, "btnEditSymbol");
            this.btnEditSymbol.Image = Properties.Resources.pencil_16;
            this.btnEditSymbol.Name = "btnEditSymbol";
            this.btnEditSymbol.UseVisualStyleBackColor = true;
            // 
            // btnDeleteSymbol
            // 
            resources.ApplyResources(this.btnDeleteSymbol, "btnDeleteSymbol");
            this.btnDeleteSymbol.Image = Properties.Resources.minus_16;
            this.btnDeleteSymbol.Name = "btnDeleteSymbol";
            this.btnDeleteSymbol.UseVisualStyleBackColor = true;
            // 
            // gridSymbols
            // 
            resources.ApplyResources(this.gridSymbols, "gridSymbols");
            this.gridSymbols.MainView = this.viewSymbols;
            this.gridSymbols.Name = "gridSymbols";
            this.tlpSymbols.SetRowSpan(this.gridSymbols, 5);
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
            this.viewSymbols.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.viewSymbols.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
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
            this.viewSymbols.OptionsView.ShowGroupPanel = false;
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
            this.Controls.Add(this.tlpMain);
            this.Name = "uctOptionsTestplanTypes";
            this.tlpMain.ResumeLayout(false);
            this.grpTestplanTypes.ResumeLayout(false);
            this.tlpTesplanTypes.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridTestplanTypes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.viewTestplanTypes)).EndInit();
            this.grpSymbols.ResumeLayout(false);
            this.tlpSymbols.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridSymbols)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.viewSymbols)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion
    }
}
