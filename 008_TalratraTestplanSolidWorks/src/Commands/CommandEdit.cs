/*
 * Lets the user edit the test step belonging to a single selected stamp on the active document.
 * Execute finds the step through the stamp's persist reference, syncs and saves the stamp
 * position, rebuilds a candidate step from the referenced drawing element, and shows the edit
 * dialog with the original, the candidate and the steps of the page or whole project. After OK, a
 * changed number triggers renumbering of the affected steps, one project save and a refresh of
 * their stamps; otherwise only this step is saved and its stamp refreshed.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Talratra.Testplan.SolidWorks.Data;
using Talratra.Testplan.SolidWorks.Properties;
using DevExpress.XtraEditors;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.TestStep.UI;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

namespace Talratra.Testplan.SolidWorks.Commands
{
    /// <summary>
    /// Edits testplan stamp
    /// </summary>
    public class CommandEdit : BaseCommand
    {        
        public CommandEdit(ISldWorks swxApplication,
                           AddInApplication addinApplication) : base(swxApplication, addinApplication)
        {
            // Set dynamic command information
            DisplayName = Resources.Command_Edit_Name;
            ToolTip = Resources.Command_Edit_ToolTip;
            Hint = Resources.Command_Edit_Hint;
            Position = -1;
            Id = 66106;
            ImageIndex = 6;                                    
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandTabButtonTextDisplay_e.swCommandTabButton_TextBelow;
            CallbackFunction = "CommandEditExecute";
            EnabledFunction = "CommandEditEnabled";
        }

        /// <summary>
        /// Executes command
        /// </summary>
        public void Execute()
        {
            // Find SolidWorks document
            ModelDoc2 document = _swxApplication.ActiveDoc;

            if(document == null)
            {
                return;
            }

            // Get selection manager
            var selection = document.ISelectionManager;
            var selectionNumber = selection.GetSelectedObjectCount2(-1);

            // Editing works on exactly one selected object; none or several end the command.
            if(selectionNumber != 1)
            {
                return;
            }

            // Get sketch block instance
            object entity = selection.GetSelectedObject6(1, -1);
            swSelectType_e selectionType = (swSelectType_e)selection.GetSelectedObjectType3(1, -1);

            // Only a sketch block instance, the stamp, is accepted.
            if(selectionType != swSelectType_e.swSelSUBSKETCHINST)
            {
                return;
            }

            // Retrieve corresponding test step based on persist reference key
            SketchBlockInstance selectedStamp = (SketchBlockInstance)entity;

            // The persist reference key identifies the stamp and is the lookup key for its test
            // step.
            byte[] persistReferenceKey = document.Extension.GetPersistReference3(selectedStamp);

            var stepSetting = new TestStepEditSettings();
            stepSetting.ShowRefreshButton = true;
            stepSetting.AlwaysEnableCancelButton = true;
            stepSetting.DisplayInsertMessage = true;
            stepSetting.NumberFieldActive = true;
            stepSetting.ActiveSheetOnly = _addinApplication.SettingsHandler.ActiveSheetOnly;

            var testStep = _addinApplication.ProjectHandler.GetTestStepByStampId(persistReferenceKey);

            // A stamp without a stored test step is not editable.
            if(testStep == null)
            {
                return;
            }

            // Update the stamps position to keep it in sync always 
            if(PositionUpdater.UpdateStampPosition(testStep, document, _addinApplication, _swxApplication as SldWorks))
            {
                // save changes 
                _addinApplication.ProjectHandler.SaveTestStep(testStep);
            }

            // Kept to detect after the dialog whether the number was changed.
            var initialNumber = testStep.Number;

            // Get project
            var project = _addinApplication.ProjectHandler.GetProject();
            // The copy is the fallback candidate when the referenced element cannot be rebuilt
            // below.
            var newTestStep = testStep.Copy();

            // Retrieve symbol from sheet
            int status;
            // The element id is stored as Base64 and decoded to the persist reference of the
            // symbol on the sheet.
            object symbol = document.Extension.GetObjectByPersistReference3(Convert.FromBase64String(testStep.GetElementId()), out status);
                       
            // Create entity drawing object from selection
            DrawingElement element = DrawingElement.FromSwxObject(symbol, document, _swxApplication.GetMathUtility());

            // When the element is found, the candidate is rebuilt from it with the step's number,
            // angle, page and type, so the dialog can offer the fresh data.
            if (element != null)
            {
                // add test step from element
                newTestStep = _addinApplication.ProjectHandler.CreateTestStep(element, testStep.Number, testStep.StampAngle, testStep.Page, testStep.TestStepType);
            }

            List<TestStepBase> steps;

            // With ActiveSheetOnly the dialog only sees the steps on the current page.
            if(_addinApplication.SettingsHandler.ActiveSheetOnly)
            {
                steps = project.TestSteps.Where(t => t.Page == _addinApplication.StampHandler.GetPageNumber()).ToList();
            }
            else
            {
                steps = project.TestSteps.ToList();
            }

            // Initialize UI
            var dialog = new frmEditTestStep(stepSetting, _addinApplication.SettingsHandler.FormSettings);
            // The edits end up in testStep: its number is compared and it is saved below.
            dialog.DisplayData(testStep, newTestStep, false, project, steps, Common.TestplanTypes.TestplanTypeHandler.Instance.ActiveType.SymbolDefinition, _addinApplication.SettingsHandler.TestplanTypeSettings.Symbols);

            if (dialog.ShowDialog() != DialogResult.OK)
            {
                return;
            }
            
            // Stamp number changed
            if (testStep.Number != initialNumber)
            {
                // Get project
                project = _addinApplication.ProjectHandler.GetProject();

                if(_addinApplication.SettingsHandler.ActiveSheetOnly)
                {
                    // The old entry is removed by its previous number, limited to the step's page
                    // when ActiveSheetOnly is set.
                    project.TestSteps.RemoveAll(t => t.Number == initialNumber && t.Page == testStep.Page);
                }
                else
                {
                    project.TestSteps.RemoveAll(t => t.Number == initialNumber);
                }

                // Update stamp numbers
                var effectedSteps = _addinApplication.ProjectHandler.UpdateStampNumbers(testStep.Number, testStep.Page, project);

                // The edited step is added back after renumbering and included in the steps whose
                // stamps are refreshed.
                project.TestSteps.Add(testStep);
                effectedSteps.Add(testStep);

                // One project save covers the removal, the renumbering and the re-added step.
                _addinApplication.ProjectHandler.SaveProject(project);

                // Update all stamps                                                        
                foreach (var step in effectedSteps)
                {
                    // Each affected stamp is looked up by its Base64 stamp id so its label can
                    // show the new number.
                    SketchBlockInstance block = document.Extension.GetObjectByPersistReference3(Convert.FromBase64String(step.GetStampId()), out status);                       

                    _addinApplication.StampHandler.RefreshStamp(block, step.Number, step.StampAngle, false);
                }
            }
            else
            {
                // Save test step
                _addinApplication.ProjectHandler.SaveTestStep(testStep);

                // With the number unchanged only this step is saved and only the selected stamp is
                // refreshed.
                _addinApplication.StampHandler.RefreshStamp(selectedStamp, testStep.Number, testStep.StampAngle, false);
            }
        }
        /// <summary>
        /// Can Execute command
        /// </summary>
        /// <returns></returns>
        public bool CanExecute()
        {
            // Enabled only while the add-in is licensed.
            return _addinApplication.IsLicensed;
        }
    }
}
