/*
 * Renumbers test steps from 1 upward in their current number order, then redraws their stamps in
 * the active drawing. The steps are either all of the project's steps or, with ActiveSheetOnly,
 * only those whose page matches the stamp handler's page number. The project is saved once before
 * the stamps are updated. The sheet that was active beforehand is reactivated at the end.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.SolidWorks.Data;

namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandRefreshRenumber : BaseCommand
    {
        public CommandRefreshRenumber(global::SolidWorks.Interop.sldworks.ISldWorks swxApplication, AddInApplication addinApplication)
        : base(swxApplication, addinApplication)
        {
            DisplayName = Properties.Resources.Command_RefreshRenumber_Name;
            ToolTip = Properties.Resources.Command_RefreshRenumber_ToolTip;
            Hint = Properties.Resources.Command_RefreshRenumber_Hint;

            Position = -1;

            Id = 66114;
            ImageIndex = 4;

            Options = (int)global::SolidWorks.Interop.swconst.swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)global::SolidWorks.Interop.swconst.swCommandItemType_e.swToolbarItem;
            CallbackFunction = "CommandRefreshRenumberExecute";
            EnabledFunction = "CommandRefreshRenumberEnabled";
        }

        public void Execute()
        {
            global::SolidWorks.Interop.sldworks.ModelDoc2 modelDoc = _swxApplication.ActiveDoc;
            if(modelDoc == null || modelDoc.GetType() != (int)global::SolidWorks.Interop.swconst.swDocumentTypes_e.swDocDRAWING)
            {
                return;
            }

            var drawingDoc = modelDoc as global::SolidWorks.Interop.sldworks.DrawingDoc;
            // The sheet is captured before any stamp work so that it can be restored afterwards.
            global::SolidWorks.Interop.sldworks.Sheet beforeRenumberSheet = drawingDoc.GetCurrentSheet();

            var project = _addinApplication.ProjectHandler.GetProject();
            var page = _addinApplication.StampHandler.GetPageNumber();

            List<Common.TestStep.TestStepBase> testSteps;

            if (_addinApplication.SettingsHandler.ActiveSheetOnly)
            {
                // When only the active sheet is renumbered, steps on other pages keep their
                // numbers.
                testSteps = project.TestSteps.Where(t => t.Page == page).ToList();
            }
            else
            {
                testSteps = project.TestSteps.ToList();
            }

            // Numbers 3, 7 and 12 are sorted to that order and become 1, 2 and 3, so gaps close
            // while the relative order is kept.
            testSteps.Sort((t1, t2) => t1.Number.CompareTo(t2.Number));
            int i = 1;
            foreach (var testStep in testSteps)
            {
                testStep.Number = i;
                i++;
            }
            _addinApplication.ProjectHandler.SaveProject(project);

            foreach (var testStep in testSteps)
            {
                // The stamp id is stored as Base64 text and is decoded back to the
                // persistent-reference bytes to find the block instance.
                global::SolidWorks.Interop.sldworks.SketchBlockInstance obj = modelDoc.Extension.GetObjectByPersistReference3(Convert.FromBase64String(testStep.GetStampId()), out int err);
                // The position update runs only when the instance was found, and the step is saved
                // again only when UpdateStampPosition reports true.
                if (obj != null && Data.PositionUpdater.UpdateStampPosition(testStep, modelDoc, _addinApplication, _swxApplication as global::SolidWorks.Interop.sldworks.SldWorks))
                {
                    _addinApplication.ProjectHandler.SaveTestStep(testStep);
                }
                // The refresh runs for each step whatever the lookup returned, passing the new
                // number and the stored angle.
                _addinApplication.StampHandler.RefreshStamp(obj, testStep.Number, testStep.StampAngle, _addinApplication.SettingsHandler.RefreshStampData);
            }

            if(beforeRenumberSheet != null)
            {
                drawingDoc.ActivateSheet(beforeRenumberSheet.GetName());
            }
        }

        public bool CanExecute()
        {
            return _addinApplication.IsLicensed;
        }
    }
}
