/*
 * Creates test-plan stamps automatically for the annotations in the active SolidWorks drawing.
 * Execute gathers either the current sheet or every sheet, walks each sheet's views, and collects
 * display dimensions, surface-finish symbols and geometric tolerances whose Base64 persistent
 * reference is not yet the element id of a test step in the current project. The collected
 * elements are grouped per view, the groups are sorted with ViewSorter, and each element is then
 * passed to the stamp handler in that order. CanExecute decides availability from the licence flag
 * alone.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Utils.Extensions;
using Talratra.Testplan.SolidWorks.Data;

namespace Talratra.Testplan.SolidWorks.Commands
{
    /// <summary>
    /// Ribbon command. The base class receives the SolidWorks application and the add-in, and the
    /// constructor only fills in the command-item metadata.
    /// </summary>
    public class CommandCreateAutomatic : BaseCommand
    {
        #region Constructors

        public CommandCreateAutomatic(global::SolidWorks.Interop.sldworks.ISldWorks swxApplication, AddInApplication addinApplication) : base(swxApplication, addinApplication)
        {
            DisplayName = Properties.Resources.Command_CreateAutomatic_Name;
            ToolTip = Properties.Resources.Command_CreateAutomatic_ToolTip;
            Hint = Properties.Resources.Command_CreateAutomatic_Hint;
            Position = -1;

            Id = 66100;
            ImageIndex = (int)CommandIcons.AutomaticTest;
            Options = (int)global::SolidWorks.Interop.swconst.swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)global::SolidWorks.Interop.swconst.swCommandTabButtonTextDisplay_e.swCommandTabButton_TextBelow;

            // The click and enable-state handlers are referenced by these name strings, so the
            // strings have to match the handler names the add-in exposes.
            CallbackFunction = "CommandCreateAutomaticExecute";
            EnabledFunction = "CommandCreateAutomaticEnabled";
        }

        #endregion Constructors

        #region Methods

        public void Execute()
        {
            global::SolidWorks.Interop.sldworks.ModelDoc2 document = _swxApplication.ActiveDoc;
            if (document == null) return;
            var mathUtility = _swxApplication.IGetMathUtility();
            var drawingUnit = document.LengthUnit;
            // The cast to IModelDoc2 makes GetType call the SolidWorks method, which returns a
            // swDocumentTypes_e value, instead of object.GetType. Any document that is not a
            // drawing ends the command here.
            if (((global::SolidWorks.Interop.sldworks.IModelDoc2)document).GetType() != (int)global::SolidWorks.Interop.swconst.swDocumentTypes_e.swDocDRAWING) return;

            var drawingDoc = (global::SolidWorks.Interop.sldworks.DrawingDoc)document;
            var sheets = new List<global::SolidWorks.Interop.sldworks.Sheet>();
            // With this setting on, only the current sheet is processed, and a missing current
            // sheet ends the command. Otherwise every sheet name is looked up, and names whose
            // lookup returns null are skipped.
            if (_addinApplication.SettingsHandler.ActiveSheetOnly)
            {
                var sheet = (global::SolidWorks.Interop.sldworks.Sheet)drawingDoc.GetCurrentSheet();
                if (sheet == null) return;
                sheets.Add(sheet);
            }
            else
            {
                foreach (string sheetName in drawingDoc.GetSheetNames())
                {
                    var sheet = (global::SolidWorks.Interop.sldworks.Sheet)drawingDoc.Sheet[sheetName];
                    if (sheet == null) continue;
                    sheets.Add(sheet);
                }
            }
            if (!sheets.Any()) return;

            // Groups the collected elements by view name. The dictionary is cleared after each
            // sheet, so grouping and sorting never mix views from different sheets.
            var viewElements = new Dictionary<string, Data.ViewDrawingElementsCollection>();
            var project = _addinApplication.ProjectHandler.GetProject();
            foreach (var sheet in sheets)
            {
                drawingDoc.ActivateSheet(sheet.GetName());
                drawingDoc.ActivateView("");
                // The SolidWorks view list starts with the sheet itself, so annotations placed
                // directly on the sheet are collected along with those in model views.
                var view = (global::SolidWorks.Interop.sldworks.View)drawingDoc.GetFirstView();
                while (view != null)
                {
                    if (!viewElements.TryGetValue(view.GetName2().ToUpperInvariant(), out Data.ViewDrawingElementsCollection list))
                    {
                        list = new Data.ViewDrawingElementsCollection(new Data.DrawingView(view, sheet));
                        viewElements.Add(view.GetName2(), list);
                    }
                    var dimensions = (object[])view.GetDisplayDimensions();
                    if (dimensions != null)
                    {
                        // GetUpperBound is inclusive, so every entry of the returned array is
                        // visited. A null array means the view has no annotations of that kind.
                        for (var i = 0; i <= dimensions.GetUpperBound(0); i++)
                        {
                            var dimension = (global::SolidWorks.Interop.sldworks.DisplayDimension)dimensions[i];
                            // An annotation whose Base64-encoded persistent reference matches a
                            // test step's element id, ignoring case, is already in the test plan.
                            // It is skipped so it is not stamped twice.
                            if (project.TestSteps.Any(t => string.Equals(t.GetElementId(), Convert.ToBase64String(document.Extension.GetPersistReference3(dimension)), StringComparison.OrdinalIgnoreCase))) continue;
                            list.Add(new Data.DrawingElement(dimension, document.Extension.GetPersistReference3(dimension), document, mathUtility));
                        }
                    }
                    var symbols = (object[])view.GetSFSymbols();
                    if (symbols != null)
                    {
                        for (var i = 0; i <= symbols.GetUpperBound(0); i++)
                        {
                            var symbol = (global::SolidWorks.Interop.sldworks.SFSymbol)symbols[i];
                            if (project.TestSteps.Any(t => string.Equals(t.GetElementId(), Convert.ToBase64String(document.Extension.GetPersistReference3(symbol)), StringComparison.OrdinalIgnoreCase))) continue;
                            list.Add(new Data.DrawingElement(symbol, document.Extension.GetPersistReference3(symbol), document, mathUtility));
                        }
                    }
                    var gTols = (object[])view.GetGTols();
                    if (gTols != null)
                    {
                        for (var i = 0; i <= gTols.GetUpperBound(0); i++)
                        {
                            var gtol = (global::SolidWorks.Interop.sldworks.Gtol)gTols[i];
                            if (project.TestSteps.Any(t => string.Equals(t.GetElementId(), Convert.ToBase64String(document.Extension.GetPersistReference3(gtol)), StringComparison.OrdinalIgnoreCase))) continue;
                            list.Add(new Data.DrawingElement(gtol, 1, document.Extension.GetPersistReference3(gtol), document, mathUtility));
                        }
                    }
                    view = (global::SolidWorks.Interop.sldworks.View)view.GetNextView();
                }

                var elementLists = new List<Data.ViewDrawingElementsCollection>();
                viewElements.Values.ForEach(v => elementLists.Add(v));
                viewElements.Clear();
                // Stamps are inserted in the order that ViewSorter gives the view groups, and
                // within each group in the group's own list order.
                elementLists.Sort(new Data.ViewSorter());

                var n = 1;
                foreach (var list in elementLists)
                {
                    foreach (var element in list.GetList())
                    {
                        _addinApplication.StampHandler.InsertStamp(element, true);
                        n++;
                    }
                }
            }
        }

        #endregion Methods

        #region Ribbon

        /// <summary>
        /// The command is available only when the add-in is licensed. The open document and its
        /// type are checked in Execute instead.
        /// </summary>
        public bool CanExecute()
        {
            return _addinApplication.IsLicensed;
        }

        #endregion Ribbon
    }
}
