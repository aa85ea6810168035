// Stand-in for SolidWorks documents (IModelDoc2/ModelDoc2, DrawingDoc, PartDoc) and their helpers:
// the extension (persist references, select by name, preferences, custom properties, save as),
// selection, layers, 3rd-party storage streams and the model view with its mouse. Everything is
// held in memory; DrawingFile loads it from and saves it to a small XML file of the stand-in's own.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Text;
using SolidWorks.Interop.swconst;
using SheetType = SolidWorks.Interop.sldworks.Sheet;

namespace SolidWorks.Interop.sldworks
{
    /// <summary>An indexed property of the API (SummaryInfo[i], Sheet[name], CustomPropertyManager[config]).</summary>
    public class Indexed<TKey, TValue>
    {
        private readonly Func<TKey, TValue> _get;
        internal Indexed(Func<TKey, TValue> get) { _get = get; }
        public TValue this[TKey key] => _get(key);
    }

    public abstract class IModelDoc2
    {
        internal ISldWorks Application;
        internal string PathName = "";
        /// <summary>Title, Subject, Author, Keywords, Comment, SavedBy, CreateDate, SaveDate, CreateDate2, SaveDate2.</summary>
        internal string[] Summary = new string[10];
        internal Dictionary<string, string> CustomProperties = new Dictionary<string, string>();
        internal Dictionary<string, byte[]> Storage = new Dictionary<string, byte[]>();
        private readonly Dictionary<string, StorageStream> _openStreams = new Dictionary<string, StorageStream>();
        internal readonly LayerMgr Layers = new LayerMgr();
        internal int NextId = 1;
        internal int LengthUnitValue, AngularUnitValue;
        internal Dictionary<swUserPreferenceIntegerValue_e, int> Preferences = new Dictionary<swUserPreferenceIntegerValue_e, int>();

        public IModelDoc2()
        {
            Extension = new ModelDocExtension((ModelDoc2)this);
            SelectionManager = new SelectionMgr();
            ActiveView = new ModelView();
            SketchManager = new SketchManager(this);
        }

        public SketchManager SketchManager { get; }

        public ModelDocExtension Extension { get; }
        public SelectionMgr SelectionManager { get; }
        public SelectionMgr ISelectionManager => SelectionManager;
        public ModelView ActiveView { get; }
        public int LengthUnit => LengthUnitValue;
        public Indexed<int, string> SummaryInfo => new Indexed<int, string>(i => Summary[i] ?? "");

        /// <summary>Document type: swDocPART, swDocASSEMBLY or swDocDRAWING.</summary>
        public new virtual int GetType() => (int)swDocumentTypes_e.swDocNONE;
        public string GetPathName() => PathName;
        public object GetNext()
        {
            var index = Application.Documents.IndexOf((ModelDoc2)this);
            return index + 1 < Application.Documents.Count ? Application.Documents[index + 1] : null;
        }

        /// <summary>Unit, fraction base, denominator, decimal places; only the unit is kept.</summary>
        public int[] GetAngularUnits() => new[] { AngularUnitValue, 0, 0, 2 };

        /// <summary>Drawings have no configurations.</summary>
        public object GetActiveConfiguration() => null;

        public LayerMgr GetLayerManager() => Layers;

        public bool ClearSelection2(bool all)
        {
            SelectionManager.Clear();
            return true;
        }

        public void EditDelete() => Extension.DeleteSelection2(0);

        /// <summary>Raised on redraws and rebuilds; the host repaints.</summary>
        public event Action Changed;
        internal void RaiseChanged() => Changed?.Invoke();
        public void GraphicsRedraw2() => RaiseChanged();
        public bool Rebuild(int options) { RaiseChanged(); return true; }
        public bool EditRebuild3() { RaiseChanged(); return true; }
        public bool ForceRebuild() { RaiseChanged(); return true; }

        /// <summary>Sketch entities always go straight into the document here; the flag is only kept.</summary>
        public bool AddToDB { get; private set; }
        public void SetAddToDB(bool value) => AddToDB = value;

        /// <summary>
        /// Opens a named 3rd-party storage stream of the document: for storing (a new, empty stream) or
        /// for reading (null when the document holds no stream of that name).
        /// </summary>
        public object IGet3rdPartyStorage(string name, bool isStoring)
        {
            if (!isStoring && !Storage.ContainsKey(name)) return null;
            var stream = new StorageStream(isStoring ? new byte[0] : Storage[name], isStoring);
            _openStreams[name] = stream;
            return stream;
        }

        /// <summary>Ends the use of a storage stream; what was written to it becomes the document's stream.</summary>
        public bool IRelease3rdPartyStorage(string name)
        {
            if (!_openStreams.TryGetValue(name, out var stream)) return false;
            _openStreams.Remove(name);
            if (stream.IsStoring) Storage[name] = stream.Data.ToArray();
            return true;
        }

        internal string NewId() => "e" + NextId++;

        /// <summary>Every object of the document that has a persist reference.</summary>
        internal virtual IEnumerable<Entity> Entities() => Enumerable.Empty<Entity>();
    }

    public class ModelDoc2 : IModelDoc2 { }

    public class PartDoc : ModelDoc2
    {
        public override int GetType() => (int)swDocumentTypes_e.swDocPART;
    }

    public class DrawingDoc : ModelDoc2
    {
        internal readonly List<SheetType> Sheets = new List<SheetType>();
        internal readonly List<SketchBlockDefinition> Blocks = new List<SketchBlockDefinition>();
        internal readonly Dictionary<string, ModelDoc2> Models = new Dictionary<string, ModelDoc2>(StringComparer.OrdinalIgnoreCase);
        internal SheetType CurrentSheet;
        /// <summary>The view being edited (sketch entities and block instances go there); null for the sheet.</summary>
        internal View EditView;

        public event Func<int> DestroyNotify;
        public event Func<int> NewSelectionNotify;
        public event Func<int> UserSelectionPostNotify;
        public event Func<int> DeleteSelectionPreNotify;
        public event Func<int> LoadFromStorageNotify;
        public event Func<int> SaveToStorageNotify;

        internal void RaiseLoadFromStorage() => LoadFromStorageNotify?.Invoke();
        internal void RaiseSaveToStorage() => SaveToStorageNotify?.Invoke();
        internal void RaiseDestroy() => DestroyNotify?.Invoke();

        /// <summary>Number of handlers attached to the document's events.</summary>
        public int AttachedHandlerCount =>
            new Delegate[] { DestroyNotify, NewSelectionNotify, UserSelectionPostNotify, DeleteSelectionPreNotify, LoadFromStorageNotify, SaveToStorageNotify }
                .Sum(d => d?.GetInvocationList().Length ?? 0);

        public IReadOnlyList<SheetType> AllSheets => Sheets;

        public override int GetType() => (int)swDocumentTypes_e.swDocDRAWING;

        public SheetType GetCurrentSheet() => CurrentSheet;
        public string[] GetSheetNames() => Sheets.Select(s => s.GetName()).ToArray();
        public int GetSheetCount() => Sheets.Count;
        public Indexed<string, SheetType> Sheet => new Indexed<string, SheetType>(name => Sheets.FirstOrDefault(s => s.GetName() == name));

        public bool ActivateSheet(string name)
        {
            var sheet = Sheets.FirstOrDefault(s => s.GetName() == name);
            if (sheet == null) return false;
            CurrentSheet = sheet;
            EditView = null;
            RaiseChanged();
            return true;
        }

        /// <summary>Makes a view of the current sheet the edit target; an empty name returns to the sheet.</summary>
        public bool ActivateView(string name)
        {
            EditView = CurrentSheet?.Views.FirstOrDefault(v => v.Name == name);
            return EditView != null || string.IsNullOrEmpty(name);
        }

        /// <summary>The first view of the current sheet (views follow each other with GetNextView).</summary>
        public View GetFirstView() => CurrentSheet?.Views.FirstOrDefault();

        /// <summary>Removes the breaks of the view being edited.</summary>
        public void UnBreakView()
        {
            if (EditView != null) EditView.Broken = false;
        }

        internal SketchOwner EditOwner => (SketchOwner)EditView ?? CurrentSheet;

        /// <summary>A note at a point of the sheet (metres), text height in metres.</summary>
        public Note CreateText2(string text, double x, double y, double z, double height, double angle)
        {
            var note = new Note { Text = text, X = x, Y = y, Format = new TextFormat { CharHeight = height, LineSpacing = height * 0.2 } };
            EditOwner.Add(note);
            return note;
        }

        public TableAnnotation InsertTableAnnotation2(bool useAnchorPoint, double x, double y, int anchorType, string tableTemplate, int rows, int columns)
        {
            var table = new TableAnnotation(rows, columns) { X = x, Y = y };
            CurrentSheet.Add(table);
            RaiseChanged();
            return table;
        }

        /// <summary>What a user selects in the host: replaces the selection and raises the selection notifications.</summary>
        public void SelectByUser(IEnumerable<object> items)
        {
            SelectionManager.Clear();
            foreach (var item in items) SelectionManager.Add(item, 0);
            NewSelectionNotify?.Invoke();
            UserSelectionPostNotify?.Invoke();
        }

        /// <summary>The user deletes the selection: the pre-notification goes first, then the objects are deleted.</summary>
        public void DeleteByUser()
        {
            DeleteSelectionPreNotify?.Invoke();
            EditDelete();
            RaiseChanged();
        }

        internal override IEnumerable<Entity> Entities() => Sheets.SelectMany(s => s.Entities());

        internal IEnumerable<SketchBlockInstance> Instances(SketchBlockDefinition definition) =>
            Entities().OfType<SketchBlockInstance>().Where(i => i.Definition == definition);
    }

    public class ModelDocExtension
    {
        private readonly ModelDoc2 _document;

        internal ModelDocExtension(ModelDoc2 document) { _document = document; }

        /// <summary>The persist reference of an object: its id in the document, as bytes.</summary>
        public byte[] GetPersistReference3(object dispatch) =>
            dispatch is Entity entity ? Encoding.UTF8.GetBytes(entity.Id) : null;

        /// <summary>The object a persist reference was taken from, or null when it no longer exists.</summary>
        public dynamic GetObjectByPersistReference3(object persistId, out int errorStatus)
        {
            var id = persistId is byte[] bytes && bytes.Length > 0 ? Encoding.UTF8.GetString(bytes) : null;
            var entity = id == null ? null : _document.Entities().FirstOrDefault(e => e.Id == id);
            errorStatus = entity == null ? 1 : 0;
            return entity;
        }

        /// <summary>1 when both references name the same object, 0 otherwise.</summary>
        public int IsSamePersistentID(object persistId1, object persistId2) =>
            persistId1 is byte[] a && persistId2 is byte[] b && a.Length > 0 && a.SequenceEqual(b) ? 1 : 0;

        /// <summary>
        /// Selects by name: a block definition ("SUBSKETCHDEF"), a view ("DRAWINGVIEW"), a sheet ("SHEET"),
        /// or with any other type a block instance.
        /// </summary>
        public bool SelectByID2(string name, string type, double x, double y, double z, bool append, int mark, object callout, int selectOption)
        {
            var drawing = _document as DrawingDoc;
            object found;
            switch (type)
            {
                case "SUBSKETCHDEF": found = drawing?.Blocks.FirstOrDefault(b => b.Name == name)?.Feature; break;
                case "DRAWINGVIEW": found = drawing?.Sheets.SelectMany(s => s.Views).FirstOrDefault(v => v.Name == name); break;
                case "SHEET": found = drawing?.Sheets.FirstOrDefault(s => s.GetName() == name); break;
                default: found = _document.Entities().OfType<SketchBlockInstance>().FirstOrDefault(i => i.Name == name); break;
            }
            if (found == null) return false;
            if (!append) _document.SelectionManager.Clear();
            _document.SelectionManager.Add(found, mark);
            return true;
        }

        /// <summary>Deletes the selected objects; a block definition goes with its instances.</summary>
        public bool DeleteSelection2(int options)
        {
            var drawing = _document as DrawingDoc;
            foreach (var item in _document.SelectionManager.Items.Select(i => i.Item).ToList())
            {
                switch (item)
                {
                    case Entity entity: entity.Owner?.Items.Remove(entity); break;
                    case Feature feature when drawing != null:
                        foreach (var instance in drawing.Instances(feature.Definition).ToList()) instance.Owner.Items.Remove(instance);
                        drawing.Blocks.Remove(feature.Definition);
                        break;
                    case View view: view.Sheet.Views.Remove(view); break;
                    case SheetType sheet when drawing != null && drawing.Sheets.Count > 1:
                        drawing.Sheets.Remove(sheet);
                        if (drawing.CurrentSheet == sheet) drawing.CurrentSheet = drawing.Sheets[0];
                        break;
                }
            }
            _document.SelectionManager.Clear();
            return true;
        }

        public int GetUserPreferenceInteger(int preference, int option) =>
            _document.Preferences.TryGetValue((swUserPreferenceIntegerValue_e)preference, out var value) ? value : 2;

        /// <summary>The custom properties: "" (or no configuration) is the document's own set.</summary>
        public Indexed<string, CustomPropertyManager> CustomPropertyManager =>
            new Indexed<string, CustomPropertyManager>(configuration => new CustomPropertyManager(_document.CustomProperties));

        /// <summary>Rotates the selected sketch segments about an axis through the base point.</summary>
        public bool RotateOrCopy(bool copy, int numCopies, bool keepRelations, double baseX, double baseY, double baseZ, double dirX, double dirY, double dirZ, double angle)
        {
            var rotation = new MathUtility().CreateTransformRotateAxis(new MathPoint(new[] { baseX, baseY, baseZ }), new MathVector(new[] { dirX, dirY, dirZ }), angle);
            foreach (var segment in _document.SelectionManager.Items.Select(i => i.Item).OfType<SketchSegment>()) segment.Transform(rotation);
            return true;
        }

        /// <summary>Saves a copy: a .pdf file lists the sheets and their annotations; any other name gets the document file.</summary>
        public bool SaveAs(string name, int version, int options, object exportData, ref int errors, ref int warnings)
        {
            try
            {
                if (string.Equals(Path.GetExtension(name), ".pdf", StringComparison.OrdinalIgnoreCase))
                {
                    var drawing = (DrawingDoc)_document;
                    var sheets = (exportData as ExportPdfData)?.Sheets.Where(s => s != null).ToList();
                    DrawingFile.WritePdf(drawing, sheets != null && sheets.Count > 0 ? sheets : drawing.Sheets, name);
                }
                else
                {
                    DrawingFile.Save(_document, name);
                }
                errors = 0;
                return true;
            }
            catch (IOException)
            {
                errors = (int)swFileSaveError_e.swGenericSaveError;
                return false;
            }
        }
    }

    /// <summary>A configuration of a part or assembly; drawings have none.</summary>
    public class Configuration
    {
        public string Name { get; internal set; } = "";
    }

    public class CustomPropertyManager
    {
        private readonly Dictionary<string, string> _properties;

        internal CustomPropertyManager(Dictionary<string, string> properties) { _properties = properties; }

        public string Get(string fieldName) => _properties.TryGetValue(fieldName, out var value) ? value : "";

        /// <summary>The property names, or null when there are none.</summary>
        public string[] GetNames() => _properties.Count == 0 ? null : _properties.Keys.ToArray();
    }

    public class SelectData { }

    public class SelectionMgr
    {
        internal readonly List<(object Item, int Mark)> Items = new List<(object, int)>();

        internal void Clear() => Items.Clear();

        internal void Add(object item, int mark)
        {
            if (!Items.Any(i => i.Item == item)) Items.Add((item, mark));
        }

        private List<object> Marked(int mark) => Items.Where(i => mark == -1 || i.Mark == mark).Select(i => i.Item).ToList();

        public SelectData CreateSelectData() => new SelectData();
        public int GetSelectedObjectCount2(int mark) => Marked(mark).Count;

        /// <summary>Index counts from 1; mark -1 counts every selected object.</summary>
        public object GetSelectedObject6(int index, int mark)
        {
            var items = Marked(mark);
            return index >= 1 && index <= items.Count ? items[index - 1] : null;
        }

        public int GetSelectedObjectType3(int index, int mark)
        {
            var item = GetSelectedObject6(index, mark);
            switch (item)
            {
                case Entity entity: return (int)entity.SelectType;
                case Feature _: return (int)swSelectType_e.swSelSUBSKETCHDEF;
                case View _: return (int)swSelectType_e.swSelDRAWINGVIEWS;
                case SheetType _: return (int)swSelectType_e.swSelSHEETS;
                default: return (int)swSelectType_e.swSelNOTHING;
            }
        }
    }

    public class ILayerMgr
    {
        internal readonly List<Layer> Layers = new List<Layer>();

        public Layer GetLayer(string name) => Layers.FirstOrDefault(l => l.Name == name);

        public bool AddLayer(string name, string description, int color, int style, int width)
        {
            if (GetLayer(name) != null) return false;
            Layers.Add(new Layer { Name = name, Description = description, Color = color, Style = style, Width = width, Visible = true });
            return true;
        }

        public object[] GetLayerList() => Layers.Select(l => (object)l.Name).ToArray();
    }

    public class LayerMgr : ILayerMgr { }

    public class Layer
    {
        public string Name { get; set; }
        public string Description { get; set; }
        /// <summary>Colour as an OLE colour value.</summary>
        public int Color { get; set; }
        public int Style { get; set; }
        public int Width { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class IModelView
    {
        public Mouse GetMouse() => Mouse;
        internal readonly Mouse Mouse = new Mouse();
    }

    public class ModelView : IModelView { }

    public class Mouse
    {
        public event Func<int, int, double, double, double, int> MouseSelectNotify;

        /// <summary>The host passes a click on the sheet: window pixels and the sheet point in metres.</summary>
        public void Click(int ix, int iy, double x, double y) => MouseSelectNotify?.Invoke(ix, iy, x, y, 0);

        public bool HasHandlers => MouseSelectNotify != null;
    }

    /// <summary>A storage stream of a document, as the COM IStream the API hands out.</summary>
    internal class StorageStream : IStream
    {
        internal readonly MemoryStream Data;
        internal readonly bool IsStoring;

        internal StorageStream(byte[] content, bool isStoring)
        {
            Data = new MemoryStream();
            Data.Write(content, 0, content.Length);
            Data.Position = 0;
            IsStoring = isStoring;
        }

        public void Read(byte[] pv, int cb, IntPtr pcbRead)
        {
            var read = Data.Read(pv, 0, cb);
            if (pcbRead != IntPtr.Zero) Marshal.WriteInt32(pcbRead, read);
        }

        public void Write(byte[] pv, int cb, IntPtr pcbWritten)
        {
            Data.Write(pv, 0, cb);
            if (pcbWritten != IntPtr.Zero) Marshal.WriteInt32(pcbWritten, cb);
        }

        public void Seek(long dlibMove, int dwOrigin, IntPtr plibNewPosition)
        {
            var position = Data.Seek(dlibMove, (SeekOrigin)dwOrigin);
            if (plibNewPosition != IntPtr.Zero) Marshal.WriteInt64(plibNewPosition, position);
        }

        public void SetSize(long libNewSize) => Data.SetLength(libNewSize);

        public void Stat(out System.Runtime.InteropServices.ComTypes.STATSTG pstatstg, int grfStatFlag) =>
            pstatstg = new System.Runtime.InteropServices.ComTypes.STATSTG { cbSize = Data.Length, type = 2 };

        public void Commit(int grfCommitFlags) { }
        public void Revert() { }
        public void CopyTo(IStream pstm, long cb, IntPtr pcbRead, IntPtr pcbWritten) => throw new NotSupportedException();
        public void LockRegion(long libOffset, long cb, int dwLockType) => throw new NotSupportedException();
        public void UnlockRegion(long libOffset, long cb, int dwLockType) => throw new NotSupportedException();
        public void Clone(out IStream ppstm) => throw new NotSupportedException();
    }
}
