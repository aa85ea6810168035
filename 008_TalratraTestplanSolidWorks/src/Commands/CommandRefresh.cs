/*
 * Refreshes the test-step stamps placed as sketch block instances in the active SolidWorks
 * drawing. Each instance is matched to a project test step by comparing its persistent reference,
 * encoded as Base64, with the step's stamp id. The stamp's position is then updated, and the step
 * is saved when the position changed, before the stamp is redrawn.
 */
using System;
using System.Linq;
using Talratra.Testplan.SolidWorks.Data;
using Talratra.Testplan.SolidWorks.Properties;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

namespace Talratra.Testplan.SolidWorks.Commands
{
    internal class CommandRefresh : BaseCommand
    {
        public CommandRefresh(ISldWorks swxApplication, AddInApplication addinApplication) : base(swxApplication, addinApplication)
        {
            DisplayName = Resources.Command_Refresh_Name;
            ToolTip = Resources.Command_Refresh_ToolTip;
            Hint = Resources.Command_Refresh_Hint;
            Position = -1;
            Id = 66113;
            ImageIndex = 3;
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandTabButtonTextDisplay_e.swCommandTabButton_TextBelow;
            CallbackFunction = "CommandRefreshExecute";
            EnabledFunction = "CommandRefreshEnabled";
        }

        public void Execute()
        {
            // The command does nothing unless a document is open and that document is a drawing.
            ModelDoc2 document = (ModelDoc2) _swxApplication.ActiveDoc;
            if (document == null) return;
            bool isDrawing = ((IModelDoc2) document).GetType() == (int) swDocumentTypes_e.swDocDRAWING;
            if (!isDrawing) return;

            document.ClearSelection2(true);

            // The page number is read once before the loops and is only used by the active-sheet
            // filter below.
            int page = _addinApplication.StampHandler.GetPageNumber();
            SketchManager sketchManager = document.SketchManager;
            var project = _addinApplication.ProjectHandler.GetProject();
            if (sketchManager.GetSketchBlockDefinitionCount() == 0) return;

            foreach (SketchBlockDefinition blockDefinition in sketchManager.GetSketchBlockDefinitions())
            {
                if (blockDefinition.GetInstanceCount() == 0)
                    continue;

                foreach (SketchBlockInstance instance in blockDefinition.GetInstances())
                {
                    // The persistent reference is cast to a byte array and Base64-encoded, so it
                    // can be compared with GetStampId; instances with no matching step are
                    // skipped.
                    object obj = document.Extension.GetPersistReference3(instance);
                    var teststep = project.TestSteps
                        .FirstOrDefault(t => t.GetStampId() == Convert.ToBase64String((byte[]) obj));
                    if (teststep == null) continue;
                    if (_addinApplication.SettingsHandler.ActiveSheetOnly)
                        if (teststep.Page != page)
                            continue;

                    // The step is saved only when UpdateStampPosition reports a change, but the
                    // stamp is refreshed either way.
                    if (PositionUpdater.UpdateStampPosition(teststep, document, _addinApplication, _swxApplication as SldWorks))
                        _addinApplication.ProjectHandler.SaveTestStep(teststep);
                    _addinApplication.StampHandler.RefreshStamp(instance, teststep.Number, teststep.StampAngle, _addinApplication.SettingsHandler.RefreshStampData);
                }
            }
        }

        /// <summary>
        /// The command is enabled only while the add-in reports a license.
        /// </summary>
        public bool CanExecute() { return _addinApplication.IsLicensed; }
    }
}
