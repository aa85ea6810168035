// Stand-in for the Autodesk Inventor host program: does the host's part and no more. It opens the drawing
// file named on the command line, creates the add-in class whose ProgId fits (no COM), enters it among the
// application's add-ins (ApplicationAddIns.ItemById(clientId).Automation hands out its Automation), activates it, raises
// the drawing environment's activation, shows the ribbon the add-in built, lists the sheet's annotations for
// selecting, passes clicks on the sheet to the running interaction, and saves the drawing on close.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Inventor;

namespace InventorHost
{
    public class HostForm : Form
    {
        public const string DrawingEnvironment = "DLxDrawingEnvironment";
        readonly Inventor.Application app = new Inventor.Application();
        readonly ApplicationAddInServer addIn;
        readonly ListBox annotations = new ListBox { Dock = DockStyle.Left, Width = 280, SelectionMode = SelectionMode.MultiExtended };
        readonly ComboBox sheets = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };
        readonly SheetView view = new SheetView { Dock = DockStyle.Fill };
        bool listing;

        /// <summary>The class in the add-in assembly that implements ApplicationAddInServer under the given ProgId.</summary>
        public static ApplicationAddInServer CreateAddIn(string assemblyFile, string progId)
        {
            // Like the real host, the add-in's own folder serves the assemblies it needs (any version).
            var folder = Path.GetDirectoryName(Path.GetFullPath(assemblyFile));
            AppDomain.CurrentDomain.AssemblyResolve += (s, e) =>
            {
                var file = Path.Combine(folder, new AssemblyName(e.Name).Name + ".dll");
                return File.Exists(file) ? Assembly.LoadFrom(file) : null;
            };
            // With no ProgId given, the first class found that implements ApplicationAddInServer
            // and carries any ProgId attribute is taken; Inventor itself has no such fallback and
            // loads an add-in by its registered identity.
            var type = Assembly.LoadFrom(assemblyFile).GetTypes().FirstOrDefault(t =>
                typeof(ApplicationAddInServer).IsAssignableFrom(t) &&
                t.GetCustomAttributes(typeof(ProgIdAttribute), false).Cast<ProgIdAttribute>().Any(p => progId == null || p.Value == progId));
            if (type == null) throw new ArgumentException("No add-in with ProgId " + progId + " in " + assemblyFile);
            return (ApplicationAddInServer)Activator.CreateInstance(type);
        }

        public HostForm(string drawingFile, string addInFile, string progId)
        {
            Text = "Inventor stand-in - " + Path.GetFileName(drawingFile);
            Size = new Size(1280, 860);
            var doc = (DrawingDocument)app.Open(drawingFile);
            addIn = CreateAddIn(addInFile, progId);
            app.ApplicationAddIns.Add(addIn);
            // Inventor passes true as the second argument only when the add-in is loaded for the
            // first time after it is installed, and false on later starts; this stub passes true
            // on every start.
            addIn.Activate(new ApplicationAddInSite(app), true);
            app.UserInterfaceManager.UserInterfaceEvents.RaiseEnvironmentChange(DrawingEnvironment, EnvironmentStateEnum.kActivateEnvironmentState);

            var deleteButton = new Button { Text = "Delete selected", Dock = DockStyle.Bottom };
            deleteButton.Click += (s, e) => { foreach (var o in annotations.SelectedItems.Cast<Item>().ToList()) (o.Object as InvObject)?.Delete(); };
            var left = new Panel { Dock = DockStyle.Left, Width = 280 };
            annotations.Dock = DockStyle.Fill;
            left.Controls.Add(annotations); left.Controls.Add(deleteButton); left.Controls.Add(sheets);
            Controls.Add(view); Controls.Add(left);
            foreach (var tab in app.UserInterfaceManager.Ribbons["Drawing"].RibbonTabs.Cast<RibbonTab>().Reverse())
                Controls.Add(RibbonStrip(tab));

            foreach (Sheet s in doc.Sheets) sheets.Items.Add(new Item(s.Name, s));
            sheets.SelectedIndexChanged += (s, e) => { ((Sheet)((Item)sheets.SelectedItem).Object).Activate(); Relist(); };
            sheets.SelectedIndex = Math.Max(0, doc.Sheets.Cast<Sheet>().ToList().IndexOf(doc.ActiveSheet));
            annotations.SelectedIndexChanged += (s, e) =>
            {
                if (listing) return;
                doc.SelectSet.Clear();
                foreach (Item i in annotations.SelectedItems) doc.SelectSet.Select(i.Object);
                view.Invalidate();
            };
            doc.DocumentEvents.OnChange += (CommandTypesEnum r, EventTimingEnum t, NameValueMap c, out HandlingCodeEnum h) => { h = HandlingCodeEnum.kEventNotHandled; BeginInvokeRelist(); };
            doc.DocumentEvents.OnDelete += (object o, EventTimingEnum t, NameValueMap c, out HandlingCodeEnum h) => { h = HandlingCodeEnum.kEventNotHandled; BeginInvokeRelist(); };
            view.Document = doc;
            view.SheetClick += OnSheetClick;
            FormClosing += (s, e) => { addIn.Deactivate(); doc.Save(); };
        }

        void BeginInvokeRelist() { if (IsHandleCreated) BeginInvoke((Action)Relist); }

        void Relist()
        {
            var doc = (DrawingDocument)app.ActiveDocument;
            listing = true;
            annotations.BeginUpdate();
            annotations.Items.Clear();
            foreach (var o in doc.ActiveSheet.Kids.Where(k => k is Annotation && !(k is DrawingView)))
            {
                annotations.Items.Add(new Item(Describe(o), o));
                if (doc.SelectSet.Cast<object>().Contains(o)) annotations.SetSelected(annotations.Items.Count - 1, true);
            }
            annotations.EndUpdate();
            listing = false;
            view.Invalidate();
        }

        static string Describe(InvObject o)
        {
            var text = new[] { "Prompts", "Text", "FormattedHoleThreadNote", "Title", "Name" }.Select(k => o.S(k)).FirstOrDefault(s => s != "");
            var name = o is SketchedSymbol s ? s.Name : o.GetType().Name;
            return name + ": " + (text ?? "").Replace("\n", " ") + (o as DrawingDimension)?.Tolerance.Shown;
        }

        /// <summary>Clicks go to the running interaction (with the annotation under the pointer); otherwise they select.</summary>
        void OnSheetClick(MouseButtons button, Inventor.Point2d p, InvObject hit)
        {
            var interaction = app.CommandManager.ActiveInteraction;
            var doc = (DrawingDocument)app.ActiveDocument;
            if (interaction != null)
                interaction.Click(button == MouseButtons.Right ? MouseButtonEnum.kRightMouseButton : MouseButtonEnum.kLeftMouseButton, p, hit);
            else
            {
                if ((ModifierKeys & Keys.Control) == 0) doc.SelectSet.Clear();
                if (hit != null) doc.SelectSet.Select(hit);
                Relist();
            }
        }

        Control RibbonStrip(RibbonTab tab)
        {
            var strip = new ToolStrip { Dock = DockStyle.Top, GripStyle = ToolStripGripStyle.Hidden, ImageScalingSize = new Size(16, 16), LayoutStyle = ToolStripLayoutStyle.Flow };
            strip.Items.Add(new ToolStripLabel(tab.DisplayName) { Font = new Font(Font, FontStyle.Bold) });
            foreach (RibbonPanel panel in tab.RibbonPanels)
            {
                strip.Items.Add(new ToolStripSeparator());
                strip.Items.Add(new ToolStripLabel("[" + panel.DisplayName + "]") { ForeColor = SystemColors.GrayText });
                foreach (CommandControl c in panel.CommandControls)
                {
                    if (c.IsSeparator) strip.Items.Add(new ToolStripSeparator());
                    else if (c.Popup.Count > 0)
                    {
                        var dd = new ToolStripDropDownButton(string.Join(" / ", c.Popup.Select(d => d.DisplayName)));
                        foreach (ButtonDefinition d in c.Popup) dd.DropDownItems.Add(Button(d, new ToolStripMenuItem()));
                        strip.Items.Add(dd);
                    }
                    else if (c.ControlDefinition is ComboBoxDefinition combo) strip.Items.Add(Combo(combo));
                    else strip.Items.Add(Button((ButtonDefinition)c.ControlDefinition, new ToolStripButton()));
                }
            }
            return strip;
        }

        static ToolStripItem Button(ButtonDefinition d, ToolStripItem item)
        {
            item.Text = d.DisplayName; item.ToolTipText = d.ToolTipText; item.Name = d.InternalName;
            item.Image = (d.StandardIcon as Icon)?.ToBitmap() ?? d.StandardIcon as Image;
            item.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
            item.Enabled = d.Enabled;
            d.Changed += (s, e) => item.Enabled = d.Enabled;
            item.Click += (s, e) => d.Execute();
            return item;
        }

        static ToolStripItem Combo(ComboBoxDefinition d)
        {
            var box = new ToolStripComboBox { Name = d.InternalName, DropDownStyle = ComboBoxStyle.DropDownList, ToolTipText = d.ToolTipText };
            bool filling = false;
            void Fill()
            {
                filling = true;
                box.Items.Clear();
                foreach (var s in d.Items) box.Items.Add(s);
                box.SelectedIndex = d.ListIndex - 1 < box.Items.Count ? d.ListIndex - 1 : -1;
                box.Enabled = d.Enabled;
                filling = false;
            }
            Fill();
            d.Changed += (s, e) => { if (!filling) Fill(); };
            box.SelectedIndexChanged += (s, e) => { if (!filling) d.Choose(box.SelectedIndex + 1); };
            return box;
        }

        class Item
        {
            public Item(string text, object o) { Text = text; Object = o; }
            public string Text; public object Object;
            public override string ToString() => Text;
        }

        [STAThread]
        static void Main(string[] args)
        {
            if (args.Length < 2)
            {
                Console.Error.WriteLine("usage: InventorHost <drawing.xml> <add-in assembly> [ProgId]");
                return;
            }
            System.Windows.Forms.Application.EnableVisualStyles();
            System.Windows.Forms.Application.Run(new HostForm(args[0], args[1], args.Length > 2 ? args[2] : null));
        }
    }
}
