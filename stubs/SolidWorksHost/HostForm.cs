// Host start for the SolidWorks add-in: does the host's part and no more. It starts the SolidWorks
// stand-in, creates the add-in class from the add-in assembly, connects it, opens the drawing named
// on the command line, shows the command tab the add-in registered (buttons call its callbacks,
// enabled by its enable functions), lists the drawing's annotations for selecting, passes clicks on
// the sheet to the model view's mouse, raises idle, selection and delete notifications, and on
// closing saves the drawing (the add-in writes its storage first) and disconnects the add-in.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;
using SolidWorks.Interop.swpublished;
using SolidWorksTools;

namespace SolidWorksHost
{
    public class HostForm : Form
    {
        private const int Cookie = 1;
        private readonly SldWorks _application = new SldWorks();
        private readonly ISwAddin _addin;
        private readonly DrawingDoc _document;
        private readonly ToolStrip _commandTab = new ToolStrip { Dock = DockStyle.Top, LayoutStyle = ToolStripLayoutStyle.Flow };
        private readonly ToolStripComboBox _sheets = new ToolStripComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly ListBox _annotations = new ListBox { Dock = DockStyle.Left, Width = 320, SelectionMode = SelectionMode.MultiExtended };
        private readonly SheetPanel _sheet = new SheetPanel { Dock = DockStyle.Fill };
        private readonly StatusStrip _status = new StatusStrip();
        private readonly List<(ToolStripItem Button, string EnableFunction)> _buttons = new List<(ToolStripItem, string)>();
        private bool _listing;

        public HostForm(string drawingPath, string addinPath)
        {
            Text = "SolidWorks stand-in - " + Path.GetFileName(drawingPath);
            Size = new Size(1300, 800);
            var drawingBar = new ToolStrip { Dock = DockStyle.Top };
            drawingBar.Items.Add(new ToolStripLabel("Sheet"));
            drawingBar.Items.Add(_sheets);
            drawingBar.Items.Add(new ToolStripButton("Delete selection", null, (s, e) => { _document.DeleteByUser(); ShowDrawing(); }));
            _status.Items.Add(new ToolStripStatusLabel());
            Controls.Add(_sheet);
            Controls.Add(_annotations);
            Controls.Add(drawingBar);
            Controls.Add(_commandTab);
            Controls.Add(_status);

            _addin = CreateAddin(addinPath);
            (_addin as ISwPEManager)?.IdentifyToSW(new SwPEClassFactory());
            if (!_addin.ConnectToSW(_application, Cookie)) throw new InvalidOperationException("The add-in refused to connect.");
            _document = (DrawingDoc)_application.OpenDoc(drawingPath);
            _document.Changed += ShowDrawing;
            _sheet.Document = _document;
            _sheet.MouseClick += Sheet_MouseClick;
            _sheets.SelectedIndexChanged += (s, e) => { if (!_listing) _document.ActivateSheet((string)_sheets.SelectedItem); };
            _annotations.SelectedIndexChanged += (s, e) => { if (!_listing) _document.SelectByUser(_annotations.SelectedItems.Cast<Item>().Select(i => i.Entity)); _sheet.Invalidate(); };
            BuildCommandTab();
            ShowDrawing();
            Application.Idle += Application_Idle;
        }

        /// <summary>The add-in class is the one of the assembly that carries SwAddinAttribute and implements ISwAddin.</summary>
        private static ISwAddin CreateAddin(string addinPath)
        {
            var assembly = Assembly.LoadFrom(addinPath);
            // The host finds the add-in by scanning the assembly's exported types for this
            // interface and attribute and takes the first match, throwing if none matches, unlike
            // SolidWorks, which creates an add-in through its COM registration.
            var type = assembly.GetExportedTypes().First(t => typeof(ISwAddin).IsAssignableFrom(t) && t.GetCustomAttributes(typeof(SwAddinAttribute), false).Any());
            return (ISwAddin)Activator.CreateInstance(type);
        }

        /// <summary>One button per command of the drawing tab, a drop-down for a flyout; boxes are separated.</summary>
        private void BuildCommandTab()
        {
            var manager = _application.GetCommandManager(Cookie);
            var tab = manager.Tabs.FirstOrDefault(t => t.DocumentType == (int)swDocumentTypes_e.swDocDRAWING);
            if (tab == null) return;
            foreach (var box in tab.Boxes)
            {
                if (_commandTab.Items.Count > 0) _commandTab.Items.Add(new ToolStripSeparator());
                foreach (var id in box.CommandIds)
                {
                    switch (manager.FindCommand(id))
                    {
                        case CommandItem item:
                            var button = new ToolStripButton(item.Name, null, (s, e) => Run(() => manager.Call(item.Callback))) { ToolTipText = item.ToolTip, Tag = item.UserId };
                            _commandTab.Items.Add(button);
                            _buttons.Add((button, item.EnableCallback));
                            break;
                        case FlyoutGroup flyout:
                            var dropDown = new ToolStripDropDownButton(flyout.Title) { ToolTipText = flyout.ToolTip, Tag = flyout.UserId };
                            dropDown.DropDownOpening += (s, e) =>
                            {
                                Run(() => manager.Call(flyout.Callback));
                                dropDown.DropDownItems.Clear();
                                foreach (var entry in flyout.Items)
                                    dropDown.DropDownItems.Add(new ToolStripMenuItem(entry.Name, null, (s2, e2) => Run(() => manager.Call(entry.Callback))) { Enabled = manager.Call(entry.EnableCallback) != 0 });
                            };
                            dropDown.DropDownItems.Add("");
                            _commandTab.Items.Add(dropDown);
                            _buttons.Add((dropDown, flyout.UpdateCallback));
                            break;
                    }
                }
            }
        }

        private void Run(Func<int> call)
        {
            try
            {
                call();
            }
            catch (Exception e)
            {
                MessageBox.Show(this, e.ToString(), "Add-in error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            ShowDrawing();
        }

        /// <summary>
        /// On idle the host asks the enable functions and raises the application's idle notification;
        /// not while a dialog of the add-in is open.
        /// </summary>
        private void Application_Idle(object sender, EventArgs e)
        {
            if (Application.OpenForms.Count > 1) return;
            var manager = _application.GetCommandManager(Cookie);
            foreach (var (button, enable) in _buttons) button.Enabled = manager.Call(enable) != 0;
            _application.RaiseIdle();
        }

        private void Sheet_MouseClick(object sender, MouseEventArgs e)
        {
            var point = _sheet.ToSheet(e.Location);
            ((ToolStripStatusLabel)_status.Items[0]).Text = string.Format("Clicked at {0:0.0} mm, {1:0.0} mm", point.X * 1000, point.Y * 1000);
            _document.ActiveView.GetMouse().Click(e.X, e.Y, point.X, point.Y);
        }

        /// <summary>Fills the sheet list and the annotation list and repaints the sheet.</summary>
        private void ShowDrawing()
        {
            if (_document == null) return;
            _listing = true;
            _sheets.Items.Clear();
            _sheets.Items.AddRange(_document.GetSheetNames());
            _sheets.SelectedItem = _document.GetCurrentSheet()?.GetName();
            var selected = Enumerable.Range(1, _document.SelectionManager.GetSelectedObjectCount2(-1)).Select(i => _document.SelectionManager.GetSelectedObject6(i, -1)).ToList();
            _annotations.BeginUpdate();
            _annotations.Items.Clear();
            var sheet = _document.GetCurrentSheet();
            if (sheet != null)
            {
                foreach (var owner in sheet.AllViews.Cast<SketchOwner>().Concat(new[] { sheet }))
                {
                    foreach (var entity in owner.Contents.Where(c => !(c is SketchSegment)))
                    {
                        var index = _annotations.Items.Add(new Item(entity, (owner is SolidWorks.Interop.sldworks.View view ? view.Name : "Sheet") + ": " + entity.Describe()));
                        if (selected.Contains(entity)) _annotations.SetSelected(index, true);
                    }
                }
            }
            _annotations.EndUpdate();
            _listing = false;
            _sheet.Invalidate();
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            Application.Idle -= Application_Idle;
            _application.SaveDoc(_document);
            try
            {
                _addin.DisconnectFromSW();
            }
            catch (ArgumentException exception)
            {
                // The add-in releases the application and command manager as COM objects; the managed stand-in is none.
                Console.Error.WriteLine("DisconnectFromSW: " + exception.Message);
            }
            _application.CloseDoc(_document);
            base.OnFormClosing(e);
        }

        private class Item
        {
            public readonly Entity Entity;
            private readonly string _text;
            public Item(Entity entity, string text) { Entity = entity; _text = text; }
            public override string ToString() => _text;
        }
    }
}
