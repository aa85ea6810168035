/*
 * Creates stamps for the dimensions, surface finish symbols and geometric tolerances selected in
 * the active drawing. Execute wraps each of these selections, with its persistent reference, in a
 * DrawingElement and passes them in selection order to the stamp handler. StartStampProcess is
 * called only when there are several elements, but EndStampProcess runs in a finally block
 * whenever at least one element was collected. An exception during insertion is shown in a message
 * box instead of being thrown on.
 */
using DevExpress.XtraEditors;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Talratra.Testplan.SolidWorks.Commands
{
    class CommandCreateManual : BaseCommand
    {
        public CommandCreateManual(global::SolidWorks.Interop.sldworks.ISldWorks swxApplication, AddInApplication addinApplication)
        : base(swxApplication, addinApplication)
        {
            DisplayName = Properties.Resources.Command_CreateManual_Name;
            ToolTip = Properties.Resources.Command_CreateManual_ToolTip;
            Hint = Properties.Resources.Command_CreateManual_Hint;

            Position = -1;

            Id = 66102;
            ImageIndex = 1;

            Options = (int)global::SolidWorks.Interop.swconst.swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)global::SolidWorks.Interop.swconst.swCommandItemType_e.swToolbarItem;
            CallbackFunction = "CommandCreateManualExecute";
            EnabledFunction = "CommandCreateManualEnabled";
        }

        public void Execute()
        {
            global::SolidWorks.Interop.sldworks.ModelDoc2 modelDoc = _swxApplication.ActiveDoc;
            if (modelDoc == null)
            {
                return;
            }

            // Selections are read only from drawings, so parts and assemblies are ignored.
            if (modelDoc.GetType() != (int)global::SolidWorks.Interop.swconst.swDocumentTypes_e.swDocDRAWING)
            {
                return;
            }

            var drawingDoc = modelDoc as global::SolidWorks.Interop.sldworks.DrawingDoc;
            global::SolidWorks.Interop.sldworks.SelectionMgr swxSelectionMgr = modelDoc.SelectionManager;
            global::SolidWorks.Interop.sldworks.Sheet swxCurrentSheet = drawingDoc.GetCurrentSheet();

            // The mark -1 counts selections of every mark, matching the -1 passed to the per-item
            // calls below.
            var selectedObjectCount = swxSelectionMgr.GetSelectedObjectCount2(-1);

            if (selectedObjectCount == 0)
            {
                return;
            }

            var drawingelementColleciton = new System.Collections.Generic.List<Data.DrawingElement>();
            var drawingElement = (Data.DrawingElement)null;
            // SolidWorks selection indices are 1-based, so the loop runs from 1 to the count
            // inclusive.
            for (var i = 1; i <= selectedObjectCount; i++)
            {
                var obj = swxSelectionMgr.GetSelectedObject6(i, -1);
                var type = (global::SolidWorks.Interop.swconst.swSelectType_e)swxSelectionMgr.GetSelectedObjectType3(i, -1);
                // The persistent reference is taken before the type is known, so it is also
                // requested for selections that are skipped.
                byte[] id = modelDoc.Extension.GetPersistReference3(obj);
                switch (type)
                {
                    case global::SolidWorks.Interop.swconst.swSelectType_e.swSelDIMENSIONS:
                        {
                            drawingElement = new Data.DrawingElement(obj as global::SolidWorks.Interop.sldworks.DisplayDimension, id, modelDoc, _swxApplication.IGetMathUtility());
                            break;
                        }
                    case global::SolidWorks.Interop.swconst.swSelectType_e.swSelSFSYMBOLS:
                        {
                            drawingElement = new Data.DrawingElement(obj as global::SolidWorks.Interop.sldworks.SFSymbol, id, modelDoc, _swxApplication.IGetMathUtility());
                            break;
                        }
                    case global::SolidWorks.Interop.swconst.swSelectType_e.swSelGTOLS:
                        {
                            var gtol = obj as global::SolidWorks.Interop.sldworks.Gtol;
                            drawingElement = new Data.DrawingElement(obj as global::SolidWorks.Interop.sldworks.Gtol, 1, id, modelDoc, _swxApplication.IGetMathUtility());
                            break;
                        }
                    default:
                        // Continue jumps past the Add, so an element left in drawingElement from
                        // an earlier pass is not added a second time.
                        continue;
                }
                if (drawingElement != null)
                {
                    drawingelementColleciton.Add(drawingElement);
                }
            }

            var stampHndlr = _addinApplication.StampHandler;

            // This return comes before StartStampProcess, so EndStampProcess is not called when
            // nothing usable was selected.
            if (drawingelementColleciton.Count == 0)
            {
                return;
            }

            if (drawingelementColleciton.Count > 1)
            {
                stampHndlr.StartStampProcess();
            }

            // The loop sits inside the try, so the first failure stops the rest: with three
            // elements and a failure on the second, only the first is inserted.
            try
            {
                foreach (var de in drawingelementColleciton)
                {
                    stampHndlr.InsertStamp(de);
                }
            }
            catch (Exception e)
            {
                // {n} in the resource text becomes a line break and {MESSAGE} becomes the
                // exception text.
                XtraMessageBox.Show(Properties.Resources.Message_Error_CreateStampManual.Replace("{n}", Environment.NewLine).Replace("{MESSAGE}", e.Message), Properties.Resources.Message_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                stampHndlr.EndStampProcess();
            }
        }

        /// <summary>
        /// Enabling depends only on the licence flag, not on the open document.
        /// </summary>
        public bool CanExecute()
        {
            return _addinApplication.IsLicensed;
        }
    }
}
