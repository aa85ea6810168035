// Stand-in for the SolidWorks application (ISldWorks/SldWorks) and its command manager: open
// documents, the math utility, PDF export data, command groups, flyouts and the command tab an
// add-in registers. It calls the add-in back by the method names the add-in registered. No user
// interface of its own: the host program (stubs/SolidWorksHost) shows what is registered here.
// API interface names (ISldWorks, ICommandManager ...) are classes in this stand-in; where the API
// has both IX and X, X derives from IX.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using SolidWorks.Interop.swconst;

namespace SolidWorks.Interop.sldworks
{
    public class ISldWorks
    {
        internal readonly List<ModelDoc2> Documents = new List<ModelDoc2>();
        private readonly Dictionary<int, object> _callbackTargets = new Dictionary<int, object>();
        private readonly Dictionary<int, ICommandManager> _commandManagers = new Dictionary<int, ICommandManager>();
        private readonly MathUtility _mathUtility = new MathUtility();

        public ModelDoc2 ActiveDoc { get; protected set; }
        public ModelDoc2 IActiveDoc2 => ActiveDoc;

        /// <summary>Major.minor.service of the stand-in; the add-in accepts majors up to 32.</summary>
        public string RevisionNumber() => "32.1.0";

        public MathUtility GetMathUtility() => _mathUtility;
        public MathUtility IGetMathUtility() => _mathUtility;

        public object GetFirstDocument() => Documents.FirstOrDefault();

        public bool SetAddinCallbackInfo(int moduleHandle, object addinCallbacks, int cookie)
        {
            _callbackTargets[cookie] = addinCallbacks;
            return true;
        }

        public ICommandManager GetCommandManager(int cookie)
        {
            if (!_commandManagers.TryGetValue(cookie, out var manager))
                _commandManagers[cookie] = manager = new ICommandManager(this, cookie);
            return manager;
        }

        public ExportPdfData GetExportFileData(int fileType) =>
            fileType == (int)swExportDataFileType_e.swExportData_FileType_PDF ? new ExportPdfData() : null;

        /// <summary>Calls a callback the add-in of this cookie registered; an int result is passed back.</summary>
        public int CallAddin(int cookie, string function)
        {
            if (string.IsNullOrEmpty(function) || !_callbackTargets.TryGetValue(cookie, out var target)) return 0;
            var method = target.GetType().GetMethod(function, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, Type.EmptyTypes, null);
            if (method == null) return 0;
            try
            {
                var result = method.Invoke(target, null);
                return result is int value ? value : 1;
            }
            catch (TargetInvocationException e)
            {
                throw e.InnerException;
            }
        }
    }

    /// <summary>The application object with its events; the host opens, activates and closes documents here.</summary>
    public class SldWorks : ISldWorks
    {
        public event Func<int> ActiveDocChangeNotify;
        public event Func<int> ActiveModelDocChangeNotify;
        public event Func<string, string, int> DocumentLoadNotify2;
        public event Func<object, int, string, int> FileNewNotify2;
        public event Func<string, int> FileOpenPostNotify;
        public event Func<int> OnIdleNotify;

        /// <summary>
        /// Loads a document file and makes it active. LoadFromStorageNotify is raised once the file is
        /// open, after FileOpenPostNotify, so that handlers attached on opening get it.
        /// </summary>
        public ModelDoc2 OpenDoc(string path)
        {
            var document = DrawingFile.Load(this, path);
            Documents.Add(document);
            ActiveDoc = document;
            DocumentLoadNotify2?.Invoke(System.IO.Path.GetFileName(path), path);
            FileOpenPostNotify?.Invoke(path);
            (document as DrawingDoc)?.RaiseLoadFromStorage();
            ActiveDocChangeNotify?.Invoke();
            ActiveModelDocChangeNotify?.Invoke();
            return document;
        }

        /// <summary>Raises the document's save-to-storage notification, then writes the document to its file.</summary>
        public void SaveDoc(ModelDoc2 document)
        {
            (document as DrawingDoc)?.RaiseSaveToStorage();
            DrawingFile.Save(document, document.GetPathName());
        }

        public void CloseDoc(ModelDoc2 document)
        {
            (document as DrawingDoc)?.RaiseDestroy();
            Documents.Remove(document);
            ActiveDoc = Documents.FirstOrDefault();
            if (ActiveDoc != null) ActiveDocChangeNotify?.Invoke();
        }

        public void RaiseIdle() => OnIdleNotify?.Invoke();

        /// <summary>Number of handlers attached to the application's events (how a host sees an add-in detach).</summary>
        public int AttachedHandlerCount =>
            new Delegate[] { ActiveDocChangeNotify, ActiveModelDocChangeNotify, DocumentLoadNotify2, FileNewNotify2, FileOpenPostNotify, OnIdleNotify }
                .Sum(d => d?.GetInvocationList().Length ?? 0);
    }

    /// <summary>Partner entitlement: the stand-in knows no partner keys, so every key is refused.</summary>
    public class SwPEClassFactory
    {
        public int SetPartnerKey(string partnerKey, out object token)
        {
            token = null;
            return (int)swPartnerEntitlementStatus_e.swPEInvalidPartnerKey;
        }
    }

    public class ExportPdfData
    {
        internal List<Sheet> Sheets = new List<Sheet>();

        public bool ViewPdfAfterSaving { get; set; }

        /// <summary>Which: all sheets (0) or the sheets given (1), as sheet objects or dispatch wrappers.</summary>
        public bool SetSheets(int which, object sheets)
        {
            Sheets.Clear();
            if (which == (int)swExportDataSheetsToExport_e.swExportData_ExportSpecifiedSheets && sheets is Array array)
                foreach (var item in array)
                    Sheets.Add((item as System.Runtime.InteropServices.DispatchWrapper)?.WrappedObject as Sheet ?? item as Sheet);
            return true;
        }
    }

    public class CommandItem
    {
        public string Name, Hint, ToolTip, Callback, EnableCallback;
        public int Position, ImageIndex, UserId, Options, CommandId;
    }

    public class ICommandManager
    {
        private readonly ISldWorks _application;
        private readonly int _cookie;
        private static int _nextCommandId = 33000;

        internal ICommandManager(ISldWorks application, int cookie)
        {
            _application = application;
            _cookie = cookie;
        }

        public List<ICommandGroup> Groups { get; } = new List<ICommandGroup>();
        public List<FlyoutGroup> Flyouts { get; } = new List<FlyoutGroup>();
        public List<CommandTab> Tabs { get; } = new List<CommandTab>();

        internal static int NewCommandId() => _nextCommandId++;

        /// <summary>The stand-in keeps no registry of earlier sessions, so there are never stored ids.</summary>
        public bool GetGroupDataFromRegistry(int userId, out object registryIds)
        {
            registryIds = null;
            return false;
        }

        public ICommandGroup CreateCommandGroup2(int userId, string title, string toolTip, string hint, int position, bool ignorePreviousVersion, ref int errors)
        {
            RemoveCommandGroup(userId);
            var group = new ICommandGroup { UserId = userId, Title = title, ToolTip = toolTip };
            Groups.Add(group);
            errors = 0;
            return group;
        }

        public bool RemoveCommandGroup(int userId) => Groups.RemoveAll(g => g.UserId == userId) > 0;

        public FlyoutGroup CreateFlyoutGroup2(int userId, string title, string toolTip, string hint, object smallIcons, object largeIcons, string callback, string updateCallback)
        {
            var flyout = new FlyoutGroup { UserId = userId, Title = title, ToolTip = toolTip, Callback = callback, UpdateCallback = updateCallback, CmdID = NewCommandId() };
            Flyouts.Add(flyout);
            return flyout;
        }

        public CommandTab GetCommandTab(int documentType, string name) => Tabs.FirstOrDefault(t => t.DocumentType == documentType && t.Name == name);

        public CommandTab AddCommandTab(int documentType, string name)
        {
            var tab = new CommandTab { DocumentType = documentType, Name = name };
            Tabs.Add(tab);
            return tab;
        }

        public bool RemoveCommandTab(CommandTab tab) => Tabs.Remove(tab);

        /// <summary>Finds the command (or flyout) that a tab box shows under this command id.</summary>
        public object FindCommand(int commandId) =>
            (object)Groups.SelectMany(g => g.Items).FirstOrDefault(i => i.CommandId == commandId) ?? Flyouts.FirstOrDefault(f => f.CmdID == commandId);

        public int Call(string function) => _application.CallAddin(_cookie, function);
    }

    public class ICommandGroup
    {
        public int UserId;
        public string Title, ToolTip;
        public List<CommandItem> Items { get; } = new List<CommandItem>();
        public object IconList { get; set; }
        public object MainIconList { get; set; }
        public bool HasToolbar { get; set; }
        public bool HasMenu { get; set; }
        public bool Activated { get; private set; }

        public int AddCommandItem2(string name, int position, string hint, string toolTip, int imageListIndex, string callbackFunction, string enableMethod, int userId, int menuTBOption)
        {
            Items.Add(new CommandItem
            {
                Name = name, Position = position, Hint = hint, ToolTip = toolTip, ImageIndex = imageListIndex,
                Callback = callbackFunction, EnableCallback = enableMethod, UserId = userId, Options = menuTBOption
            });
            return Items.Count - 1;
        }

        /// <summary>Gives every item its command id; the tab refers to items by these ids.</summary>
        public bool Activate()
        {
            foreach (var item in Items.Where(i => i.CommandId == 0)) item.CommandId = ICommandManager.NewCommandId();
            Activated = true;
            return true;
        }

        public int get_CommandID(int index) => Items[index].CommandId;
    }

    public class FlyoutGroup
    {
        public int UserId;
        public string Title, ToolTip, Callback, UpdateCallback;
        public int CmdID { get; internal set; }
        public int FlyoutType { get; set; }
        public List<CommandItem> Items { get; } = new List<CommandItem>();

        public int AddCommandItem(string name, string hint, int imageIndex, string callbackFunction, string updateCallbackFunction)
        {
            Items.Add(new CommandItem { Name = name, Hint = hint, ImageIndex = imageIndex, Callback = callbackFunction, EnableCallback = updateCallbackFunction });
            return Items.Count - 1;
        }

        public bool RemoveAllCommandItems()
        {
            Items.Clear();
            return true;
        }
    }

    public class CommandTab
    {
        public int DocumentType;
        public string Name;
        public List<CommandTabBox> Boxes { get; } = new List<CommandTabBox>();

        public CommandTabBox AddCommandTabBox()
        {
            var box = new CommandTabBox();
            Boxes.Add(box);
            return box;
        }
    }

    public class CommandTabBox
    {
        public List<int> CommandIds { get; } = new List<int>();
        public List<int> TextTypes { get; } = new List<int>();

        public bool AddCommands(object commandIds, object textTypes)
        {
            CommandIds.AddRange((int[])commandIds);
            TextTypes.AddRange((int[])textTypes);
            return true;
        }
    }
}
