// Stand-in for the Autodesk Inventor API: the add-in server contract, the application object, commands,
// ribbons, events, interaction, transactions, units and the PDF translator add-in.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Inventor
{
    public interface ApplicationAddInServer
    {
        void Activate(ApplicationAddInSite AddInSiteObject, bool FirstTime);
        void Deactivate();
        void ExecuteCommand(int CommandID);
        object Automation { get; }
    }

    public class ApplicationAddInSite
    {
        public ApplicationAddInSite(Application application) { Application = application; }
        public Application Application { get; }
    }

    public class Application
    {
        readonly List<Document> documents = new List<Document>();
        public Application()
        {
            UserInterfaceManager = new UserInterfaceManager();
            CommandManager = new CommandManager(this);
            TransactionManager = new TransactionManager(this);
        }
        public Document ActiveDocument { get; set; }
        public DocumentTypeEnum ActiveDocumentType => ActiveDocument?.DocumentType ?? DocumentTypeEnum.kUnknownDocumentObject;
        public bool ScreenUpdating { get; set; } = true;
        public string StatusBarText { get; set; }
        public UserInterfaceManager UserInterfaceManager { get; }
        public CommandManager CommandManager { get; }
        public TransactionManager TransactionManager { get; }
        public ApplicationEvents ApplicationEvents { get; } = new ApplicationEvents();
        public TransientGeometry TransientGeometry { get; } = new TransientGeometry();
        public TransientObjects TransientObjects { get; } = new TransientObjects();
        public UnitsOfMeasure UnitsOfMeasure { get; } = new UnitsOfMeasure();
        public ApplicationAddIns ApplicationAddIns { get; } = new ApplicationAddIns();
        public IEnumerable<Document> Documents => documents;

        /// <summary>Opens a drawing file of the stand-in's XML format and makes it the active document.</summary>
        public Document Open(string fileName)
        {
            var d = DrawingFile.Load(fileName);
            d.App = this;
            documents.Add(d);
            ActiveDocument = d;
            return d;
        }
    }

    public class UnitsOfMeasure
    {
        public UnitsTypeEnum LengthUnits { get; set; } = UnitsTypeEnum.kMillimeterLengthUnits;
        /// <summary>
        /// Factors convert to centimetres for length and to radians for angle. Any other unit, such
        /// as metres or feet, falls to 1 and is treated as centimetres or radians in this stub,
        /// unlike Inventor, which converts them; for example, 10 mm to inches gives 10 × 0.1 / 2.54
        /// ≈ 0.394.
        /// </summary>
        static double Factor(UnitsTypeEnum u)
        {
            switch (u)
            {
                case UnitsTypeEnum.kMillimeterLengthUnits: return 0.1;
                case UnitsTypeEnum.kInchLengthUnits: return 2.54;
                case UnitsTypeEnum.kDegreeAngleUnits: return Math.PI / 180;
                default: return 1;
            }
        }
        public double ConvertUnits(double value, object fromUnits, object toUnits) =>
            value * Factor((UnitsTypeEnum)fromUnits) / Factor((UnitsTypeEnum)toUnits);
        public string GetLocaleCorrectedExpression(string expression, object unitsSpecifier)
        {
            switch ((UnitsTypeEnum)unitsSpecifier)
            {
                case UnitsTypeEnum.kMillimeterLengthUnits: return expression + " mm";
                case UnitsTypeEnum.kInchLengthUnits: return expression + " in";
                case UnitsTypeEnum.kDegreeAngleUnits: return expression + " deg";
                case UnitsTypeEnum.kRadianAngleUnits: return expression + " rad";
                default: return expression + " cm";
            }
        }
    }

    /// <summary>The loaded add-ins by client id: the PDF translator and those the host loaded.</summary>
    public class ApplicationAddIns
    {
        readonly List<ApplicationAddIn> addIns = new List<ApplicationAddIn> { new TranslatorAddIn() };
        /// <summary>The host's part: enters a loaded add-in under its class id ("{GUID}").</summary>
        public ApplicationAddIn Add(ApplicationAddInServer server)
        {
            var addIn = new ApplicationAddIn { ClientId = "{" + server.GetType().GUID.ToString().ToUpperInvariant() + "}", Server = server };
            addIns.Add(addIn);
            return addIn;
        }
        public ApplicationAddIn ItemById(string clientId) =>
            addIns.FirstOrDefault(a => string.Equals(a.ClientId, clientId, StringComparison.OrdinalIgnoreCase)) ?? throw new ArgumentException("No add-in " + clientId);
    }

    public class ApplicationAddIn
    {
        internal ApplicationAddInServer Server;
        public string ClientId { get; internal set; }
        /// <summary>What the add-in hands to programs that drive the application.</summary>
        public object Automation => Server?.Automation;
    }

    /// <summary>The PDF translator: writes a plain PDF that lists each sheet and its annotations (no rendering).</summary>
    public class TranslatorAddIn : ApplicationAddIn
    {
        internal const string PdfId = "{0AC6FD96-2F4D-42CE-8BE0-8AEA580399E4}";
        public TranslatorAddIn() { ClientId = PdfId; }
        public bool HasSaveCopyAsOptions(object source, TranslationContext context, NameValueMap options) => true;
        /// <summary>
        /// Context and options are ignored and the file is always written the same way, unlike
        /// Inventor's PDF translator, which reads its settings from the options map.
        /// </summary>
        public void SaveCopyAs(object source, TranslationContext context, NameValueMap options, DataMedium targetData) =>
            PdfWriter.Write((DrawingDocument)source, targetData.FileName);
    }

    public delegate void ButtonDefinitionSink_OnExecuteEventHandler(NameValueMap Context);
    public delegate void ComboBoxDefinitionSink_OnSelectEventHandler(NameValueMap Context);

    public class NamedUi { public string InternalName { get; internal set; } }

    public class ControlDefinition : NamedUi
    {
        public string DisplayName { get; set; }
        public string DescriptionText { get; set; }
        public string ToolTipText { get; set; }
        public string ClientId { get; internal set; }
        public object StandardIcon { get; set; }
        public object LargeIcon { get; set; }
        public bool Enabled { get => enabled; set { enabled = value; Changed?.Invoke(this, EventArgs.Empty); } }
        bool enabled = true;
        /// <summary>Raised for the host's ribbon when Enabled or the list changes.</summary>
        public event EventHandler Changed;
        internal void Touch() => Changed?.Invoke(this, EventArgs.Empty);
        /// <summary>
        /// Delete does nothing here, so the definition stays in ControlDefinitions and adding one
        /// with the same internal name again throws. In Inventor, Delete removes the definition.
        /// </summary>
        public void Delete() { }
    }

    public class ButtonDefinition : ControlDefinition
    {
        public event ButtonDefinitionSink_OnExecuteEventHandler OnExecute;
        /// <summary>What the host does when the button is clicked.</summary>
        public void Execute() => OnExecute?.Invoke(new NameValueMap());
    }

    public class ComboBoxDefinition : ControlDefinition
    {
        readonly List<string> items = new List<string>();
        int listIndex;
        public event ComboBoxDefinitionSink_OnSelectEventHandler OnSelect;
        public int ListCount => items.Count;
        public int ListIndex { get => listIndex; set { listIndex = value; Touch(); } }
        public string Text => listIndex >= 1 && listIndex <= items.Count ? items[listIndex - 1] : "";
        public IList<string> Items => items.AsReadOnly();
        public void AddItem(string text, int index = 0) { if (index <= 0 || index > items.Count) items.Add(text); else items.Insert(index - 1, text); Touch(); }
        public void RemoveItem(int index) { items.RemoveAt(index - 1); Touch(); }
        public void Clear() { items.Clear(); Touch(); }
        /// <summary>What the host does when the user picks an entry (1-based).</summary>
        public void Choose(int index) { ListIndex = index; OnSelect?.Invoke(new NameValueMap()); }
    }

    public class ControlDefinitions : Coll<ControlDefinition>
    {
        readonly List<ControlDefinition> list;
        internal ControlDefinitions(List<ControlDefinition> l) : base(() => l) { list = l; }
        T Add<T>(T d, string display, string internalName, string clientId, string description, string tooltip) where T : ControlDefinition
        {
            if (list.Any(x => x.InternalName == internalName)) throw new ArgumentException("Definition exists: " + internalName);
            d.DisplayName = display; d.InternalName = internalName; d.ClientId = clientId; d.DescriptionText = description; d.ToolTipText = tooltip;
            list.Add(d);
            return d;
        }
        public ButtonDefinition AddButtonDefinition(string DisplayName, string InternalName, CommandTypesEnum Classification, object ClientId = null,
            string DescriptionText = "", string ToolTipText = "", object StandardIcon = null, object LargeIcon = null,
            ButtonDisplayEnum ButtonDisplay = ButtonDisplayEnum.kDisplayTextInLearningMode) =>
            Add(new ButtonDefinition { StandardIcon = StandardIcon, LargeIcon = LargeIcon }, DisplayName, InternalName, (string)ClientId, DescriptionText, ToolTipText);
        public ComboBoxDefinition AddComboBoxDefinition(string DisplayName, string InternalName, CommandTypesEnum Classification, int DropDownWidth,
            object ClientId = null, string DescriptionText = "", string ToolTipText = "", object StandardIcon = null, object LargeIcon = null,
            ButtonDisplayEnum ButtonDisplay = ButtonDisplayEnum.kDisplayTextInLearningMode) =>
            Add(new ComboBoxDefinition(), DisplayName, InternalName, (string)ClientId, DescriptionText, ToolTipText);
    }

    public class CommandManager
    {
        readonly Application app;
        internal CommandManager(Application a) { app = a; }
        public ControlDefinitions ControlDefinitions { get; } = new ControlDefinitions(new List<ControlDefinition>());
        public InteractionEvents CreateInteractionEvents() => new InteractionEvents(app);
        /// <summary>The interaction that receives the sheet's clicks and selections (the last one started).</summary>
        public InteractionEvents ActiveInteraction { get; internal set; }
    }

    public delegate void MouseEventsSink_OnMouseClickEventHandler(MouseButtonEnum Button, ShiftStateEnum ShiftKeys, Point ModelPosition, Point2d ViewPosition, View View);
    public delegate void MouseEventsSink_OnMouseMoveEventHandler(MouseButtonEnum Button, ShiftStateEnum ShiftKeys, Point ModelPosition, Point2d ViewPosition, View View);
    public delegate void SelectEventsSink_OnSelectEventHandler(ObjectsEnumerator JustSelectedEntities, SelectionDeviceEnum SelectionDevice, Point ModelPosition, Point2d ViewPosition, View View);
    public delegate void SelectEventsSink_OnUnSelectEventHandler(ObjectsEnumerator UnSelectedEntities, SelectionDeviceEnum SelectionDevice, Point ModelPosition, Point2d ViewPosition, View View);
    public delegate void SelectEventsSink_OnPreSelectEventHandler(ref object PreSelectEntity, out bool DoHighlight, ref ObjectCollection MorePreSelectEntities, SelectionDeviceEnum SelectionDevice, Point ModelPosition, Point2d ViewPosition, View View);
    public delegate void InteractionEventsSink_OnTerminateEventHandler();

    public class View { }

    public class InteractionEvents
    {
        readonly Application app;
        internal InteractionEvents(Application a) { app = a; MouseEvents = new MouseEvents(); SelectEvents = new SelectEvents(); }
        public MouseEvents MouseEvents { get; }
        public SelectEvents SelectEvents { get; }
        public string StatusBarText { get; set; }
        public bool Running { get; private set; }
        public event InteractionEventsSink_OnTerminateEventHandler OnTerminate;
        /// <summary>
        /// SetCursor ignores its arguments and leaves the cursor as it is, unlike Inventor, which
        /// shows the given cursor while the interaction runs.
        /// </summary>
        public void SetCursor(CursorTypeEnum cursorType, object cursor = null, object hotSpotX = null, object hotSpotY = null) { }
        public void Start() { Running = true; app.CommandManager.ActiveInteraction = this; }
        public void Stop()
        {
            if (!Running) return;
            Running = false;
            if (app.CommandManager.ActiveInteraction == this) app.CommandManager.ActiveInteraction = null;
            OnTerminate?.Invoke();
        }

        object selected;

        /// <summary>A click on the sheet (sheet coordinates in centimetres), as the host passes it on: what was
        /// selected before is unselected unless it is picked again.</summary>
        public void Click(MouseButtonEnum button, Point2d sheetPoint, object entity)
        {
            var model = new Point(sheetPoint.X, sheetPoint.Y, 0);
            object picked = null;
            if (entity != null && SelectEvents.Enabled)
            {
                object e = entity; bool highlight = true; var more = new ObjectCollection();
                SelectEvents.RaisePreSelect(ref e, out highlight, ref more, model, sheetPoint);
                if (highlight) picked = e;
            }
            if (selected != null && selected != picked) SelectEvents.RaiseUnSelect(new ObjectsEnumerator(new[] { selected }));
            if (picked != null && picked != selected) SelectEvents.RaiseSelect(new ObjectsEnumerator(new[] { picked }), model, sheetPoint);
            selected = picked;
            MouseEvents.RaiseClick(button, model, sheetPoint);
        }
    }

    public class MouseEvents
    {
        /// <summary>
        /// MouseMoveEnabled is only stored and OnMouseMove is never raised by this stub, unlike
        /// Inventor, which raises it as the mouse moves while the flag is true.
        /// </summary>
        public bool MouseMoveEnabled { get; set; }
        public event MouseEventsSink_OnMouseClickEventHandler OnMouseClick;
        public event MouseEventsSink_OnMouseMoveEventHandler OnMouseMove;
        internal void RaiseClick(MouseButtonEnum b, Point model, Point2d view) => OnMouseClick?.Invoke(b, ShiftStateEnum.kShiftNone, model, view, new View());
    }

    public class SelectEvents
    {
        readonly List<object> filters = new List<object>();
        public bool SingleSelectEnabled { get; set; }
        public bool WindowSelectEnabled { get; set; }
        internal bool Enabled => OnSelect != null || OnPreSelect != null;
        public event SelectEventsSink_OnSelectEventHandler OnSelect;
        public event SelectEventsSink_OnUnSelectEventHandler OnUnSelect;
        public event SelectEventsSink_OnPreSelectEventHandler OnPreSelect;
        /// <summary>
        /// Filters are stored but Click never checks them, so any entity handed to it can be
        /// picked, unlike Inventor, where selection filters limit what can be selected.
        /// </summary>
        public void AddSelectionFilter(object filter) => filters.Add(filter);
        public void ClearSelectionFilter() => filters.Clear();
        /// <summary>
        /// ResetSelections does nothing here, so the entity that InteractionEvents last selected
        /// stays selected until a later Click unselects it, unlike Inventor, which clears the
        /// interaction's selections.
        /// </summary>
        public void ResetSelections() { }
        internal void RaisePreSelect(ref object e, out bool highlight, ref ObjectCollection more, Point m, Point2d v)
        {
            highlight = true;
            OnPreSelect?.Invoke(ref e, out highlight, ref more, SelectionDeviceEnum.kGraphicsWindowSelection, m, v, new View());
        }
        internal void RaiseSelect(ObjectsEnumerator e, Point m, Point2d v) => OnSelect?.Invoke(e, SelectionDeviceEnum.kGraphicsWindowSelection, m, v, new View());
        public void RaiseUnSelect(ObjectsEnumerator e) => OnUnSelect?.Invoke(e, SelectionDeviceEnum.kGraphicsWindowSelection, null, null, new View());
    }

    /// <summary>Undo steps: a transaction keeps the document as it was at its start; Abort and check points restore it.</summary>
    public class TransactionManager
    {
        readonly Application app;
        readonly Stack<Transaction> open = new Stack<Transaction>();
        Transaction last;
        internal TransactionManager(Application a) { app = a; }
        public Transaction CurrentTransaction => open.Count > 0 ? open.Peek() : last ?? new Transaction(this, null, "");
        public Transaction StartTransaction(object document, string displayName)
        {
            var t = new Transaction(this, (Document)document, displayName);
            open.Push(t);
            return t;
        }
        public CheckPoint SetCheckPoint() => new CheckPoint(app.ActiveDocument);
        public void GoToCheckPoint(CheckPoint checkPoint) => checkPoint.Restore();
        internal void Close(Transaction t)
        {
            if (open.Contains(t)) while (open.Pop() != t) { }
            last = t;
        }
    }

    public class CheckPoint
    {
        readonly Document doc; readonly XElement state;
        internal CheckPoint(Document d) { doc = d; state = d?.ToXml(); }
        internal void Restore()
        {
            if (doc == null) return;
            var copy = InvObject.FromXml(state, null);
            doc.Kids.Clear(); doc.P.Clear();
            foreach (var p in copy.P) doc.P[p.Key] = p.Value;
            foreach (var k in copy.Kids) { k.Owner = doc; doc.Kids.Add(k); }
            doc.SelectSet.Clear();
            doc.RaiseChange(CommandTypesEnum.kShapeEditCmdType);
        }
    }

    public class Transaction
    {
        readonly TransactionManager tm; readonly CheckPoint start;
        internal Transaction(TransactionManager m, Document d, string name) { tm = m; DisplayName = name; start = new CheckPoint(d); }
        public string DisplayName { get; }
        public void End() => tm.Close(this);
        public void Abort() { start.Restore(); tm.Close(this); }
    }

    public class UserInterfaceManager
    {
        public InterfaceStyleEnum InterfaceStyle { get; set; } = InterfaceStyleEnum.kRibbonInterface;
        public Coll<Ribbon> Ribbons { get; }
        public UserInterfaceEvents UserInterfaceEvents { get; } = new UserInterfaceEvents();
        readonly List<Ribbon> ribbons = new List<Ribbon> { new Ribbon("Drawing"), new Ribbon("Part"), new Ribbon("Assembly"), new Ribbon("ZeroDoc") };
        public UserInterfaceManager() { Ribbons = new Coll<Ribbon>(() => ribbons); }
    }

    public class Ribbon : NamedUi
    {
        internal Ribbon(string name) { InternalName = name; }
        public RibbonTabs RibbonTabs { get; } = new RibbonTabs();
    }

    public class RibbonTabs : Coll<RibbonTab>
    {
        readonly List<RibbonTab> list;
        public RibbonTabs() : this(new List<RibbonTab>()) { }
        RibbonTabs(List<RibbonTab> l) : base(() => l) { list = l; }
        /// <summary>
        /// Only DisplayName and InternalName are used and the tab always goes at the end; TargetTab
        /// and InsertBeforeTargetTab are ignored, unlike Inventor, which uses them to place the
        /// tab.
        /// </summary>
        public RibbonTab Add(string DisplayName, string InternalName, string ClientId, string TargetTab = "", bool InsertBeforeTargetTab = false, bool Contextual = false)
        {
            var t = new RibbonTab { DisplayName = DisplayName, InternalName = InternalName };
            list.Add(t);
            return t;
        }
    }

    public class RibbonTab : NamedUi
    {
        public string DisplayName { get; set; }
        public RibbonPanels RibbonPanels { get; } = new RibbonPanels();
    }

    public class RibbonPanels : Coll<RibbonPanel>
    {
        readonly List<RibbonPanel> list;
        public RibbonPanels() : this(new List<RibbonPanel>()) { }
        RibbonPanels(List<RibbonPanel> l) : base(() => l) { list = l; }
        /// <summary>
        /// TargetPanel and InsertBeforeTargetPanel are ignored and the panel always goes at the
        /// end, unlike Inventor, which inserts it next to the target panel.
        /// </summary>
        public RibbonPanel Add(string DisplayName, string InternalName, string ClientId, string TargetPanel = "", bool InsertBeforeTargetPanel = false)
        {
            var p = new RibbonPanel { DisplayName = DisplayName, InternalName = InternalName };
            list.Add(p);
            return p;
        }
    }

    public class RibbonPanel : NamedUi
    {
        public string DisplayName { get; set; }
        public CommandControls CommandControls { get; } = new CommandControls();
    }

    /// <summary>A control on a panel: a button, a popup of buttons, a combo box or a separator.</summary>
    public class CommandControl
    {
        public ControlDefinition ControlDefinition { get; internal set; }
        public List<ControlDefinition> Popup { get; } = new List<ControlDefinition>();
        public bool IsSeparator { get; internal set; }
        public bool UseLargeIcon { get; set; }
    }

    public class CommandControls : Coll<CommandControl>
    {
        readonly List<CommandControl> list;
        public CommandControls() : this(new List<CommandControl>()) { }
        CommandControls(List<CommandControl> l) : base(() => l) { list = l; }
        CommandControl Add(CommandControl c) { list.Add(c); return c; }
        /// <summary>
        /// ShowText, TargetControlInternalName and InsertBeforeTargetControl are ignored here and
        /// in the other Add methods, so each control is appended at the end, unlike Inventor, which
        /// places it next to the target control.
        /// </summary>
        public CommandControl AddButton(ButtonDefinition ButtonDefinition, bool UseLargeIcon = false, bool ShowText = true, string TargetControlInternalName = "", bool InsertBeforeTargetControl = false) =>
            Add(new CommandControl { ControlDefinition = ButtonDefinition, UseLargeIcon = UseLargeIcon });
        public CommandControl AddButtonPopup(ObjectCollection ButtonDefinitions, bool UseLargeIcon = false, bool ShowText = true, string TargetControlInternalName = "", bool InsertBeforeTargetControl = false)
        {
            var c = new CommandControl { UseLargeIcon = UseLargeIcon };
            foreach (ControlDefinition d in ButtonDefinitions) c.Popup.Add(d);
            c.ControlDefinition = c.Popup.FirstOrDefault();
            return Add(c);
        }
        public CommandControl AddComboBox(ComboBoxDefinition ComboBoxDefinition, string TargetControlInternalName = "", bool InsertBeforeTargetControl = false) =>
            Add(new CommandControl { ControlDefinition = ComboBoxDefinition });
        public CommandControl AddSeparator(string TargetControlInternalName = "", bool InsertBeforeTargetControl = false) =>
            Add(new CommandControl { IsSeparator = true });
    }

    public class Environment : NamedUi
    {
        public Environment(string internalName) { InternalName = internalName; }
    }

    public delegate void UserInterfaceEventsSink_OnEnvironmentChangeEventHandler(Environment Environment, EnvironmentStateEnum EnvironmentState, EventTimingEnum BeforeOrAfter, NameValueMap Context, out HandlingCodeEnum HandlingCode);
    public delegate void DocumentEventsSink_OnChangeSelectSetEventHandler(EventTimingEnum BeforeOrAfter, NameValueMap Context, out HandlingCodeEnum HandlingCode);
    public delegate void DocumentEventsSink_OnDeleteEventHandler(object Entity, EventTimingEnum BeforeOrAfter, NameValueMap Context, out HandlingCodeEnum HandlingCode);
    public delegate void DocumentEventsSink_OnChangeEventHandler(CommandTypesEnum ReasonsForChange, EventTimingEnum BeforeOrAfter, NameValueMap Context, out HandlingCodeEnum HandlingCode);
    public delegate void ApplicationEventsSink_OnActivateDocumentEventHandler(Document DocumentObject, EventTimingEnum BeforeOrAfter, NameValueMap Context, out HandlingCodeEnum HandlingCode);

    public class UserInterfaceEvents
    {
        public event UserInterfaceEventsSink_OnEnvironmentChangeEventHandler OnEnvironmentChange;
        /// <summary>The host switches environments (e.g. "DLxDrawingEnvironment" on opening a drawing).</summary>
        public void RaiseEnvironmentChange(string environment, EnvironmentStateEnum state) =>
            OnEnvironmentChange?.Invoke(new Environment(environment), state, EventTimingEnum.kAfter, new NameValueMap(), out _);
    }

    public class ApplicationEvents
    {
        public event ApplicationEventsSink_OnActivateDocumentEventHandler OnActivateDocument;
        public void RaiseActivateDocument(Document d)
        {
            OnActivateDocument?.Invoke(d, EventTimingEnum.kBefore, new NameValueMap(), out _);
            OnActivateDocument?.Invoke(d, EventTimingEnum.kAfter, new NameValueMap(), out _);
        }
    }

    public class DocumentEvents
    {
        public event DocumentEventsSink_OnChangeSelectSetEventHandler OnChangeSelectSet;
        public event DocumentEventsSink_OnDeleteEventHandler OnDelete;
        public event DocumentEventsSink_OnChangeEventHandler OnChange;
        internal void RaiseSelectSetChange() => OnChangeSelectSet?.Invoke(EventTimingEnum.kAfter, new NameValueMap(), out _);
        internal void RaiseDelete(object e, EventTimingEnum t) => OnDelete?.Invoke(e, t, new NameValueMap(), out _);
        internal void RaiseChange(CommandTypesEnum reasons, NameValueMap context) => OnChange?.Invoke(reasons, EventTimingEnum.kAfter, context ?? new NameValueMap(), out _);
    }
}
