/*
 * Shows the test steps of the active testplan type in a table dialog and writes edits back to the
 * project and to the stamps in the drawing. The dialog gets its data through ProjectCallback,
 * which reloads the project and records each step's number. When the dialog reports a changed
 * step, the handler saves the project and compares the new number with the recorded one. A
 * different number renumbers the page; the same number refreshes a single stamp.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.TestStep.UI;
using Talratra.Testplan.SolidWorks.Data;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;
using SolidWorksTools.File;
using static System.Windows.Forms.Cursor;

namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandShowTestSteps : BaseCommand
    {
        private Project _project;
        /// <summary>
        /// Number each step had when the project was last loaded, keyed by the step. The change
        /// handler reads it to detect renumbering.
        /// </summary>
        private Dictionary<TestStepBase, int> _numberCache = new Dictionary<TestStepBase, int>();

        public CommandShowTestSteps(ISldWorks swxApplication, AddInApplication addinApplication) : base(swxApplication, addinApplication)
        {
            DisplayName = Properties.Resources.Command_ShowTestSteps_Name;
            ToolTip = Properties.Resources.Command_ShowTestSteps_ToolTip;
            Hint = Properties.Resources.Command_ShowTestSteps_Hint;
            Position = -1;
            Id = 66118;
            ImageIndex = 7;
            Options = (int)(swCommandItemType_e.swToolbarItem);
            TextDisplayOptions = (int)(swCommandTabButtonTextDisplay_e.swCommandTabButton_TextBelow);
            CallbackFunction = "CommandCommandShowTestStepseExecute";
            EnabledFunction = "CommandCommandShowTestStepsEnabled";
        }

        public void Execute()
        {
            var form = new frmTableView(_addinApplication.SettingsHandler.FormSettings, _addinApplication.SettingsHandler.ActiveSheetOnly);
            form.Init(_addinApplication.SettingsHandler, _addinApplication.SettingsHandler.ExportSettingsHandler.ExportOptions);
            form.DisplayData(ProjectCallback, TestplanTypeHandler.Instance.ActiveType.SymbolDefinition, _addinApplication.SettingsHandler.TestplanTypeSettings.Symbols);
            // Subscribed only while the dialog is open. After ShowDialog returns, the handler is
            // removed and the form disposed.
            form.TestStepChanged += TableView_TestStepChanged;

            form.ShowDialog();

            form.TestStepChanged -= TableView_TestStepChanged;
            form.Dispose();
        }

        private void ProjectCallback(ref Project project)
        {
            _project = _addinApplication.ProjectHandler.GetProject();
            _numberCache.Clear();
            // Dictionary.Add throws if two steps are equal as keys.
            _project.TestSteps.ForEach(t => _numberCache.Add(t, t.Number));

            project = _project;
        }

        private void TableView_TestStepChanged(TestStepBase teststep)
        {
            _addinApplication.ProjectHandler.SaveProject(_project);
            var modelDoc = (ModelDoc2)_swxApplication.ActiveDoc;

            // A step missing from the cache yields 0 as its old number.
            _numberCache.TryGetValue(teststep, out var oldNumber);
            if (teststep.Number != oldNumber)
            {
                // The edited step is taken out before renumbering so that UpdateStampNumbers works
                // on the other steps only. It is then put back and added to the list of stamps to
                // refresh.
                _project.TestSteps.Remove(teststep);
                var steps = _addinApplication.ProjectHandler.UpdateStampNumbers(teststep.Number, teststep.Page, _project);
                _project.TestSteps.Add(teststep);
                steps.Add(teststep);
                _addinApplication.ProjectHandler.SaveProject(_project);
                foreach (var testStepBase in steps)
                {
                    var refEntity = modelDoc.Extension.GetObjectByPersistReference3(Convert.FromBase64String(testStepBase.GetStampId()), out int status);
                    var sketchBlockInstance = (SketchBlockInstance)refEntity;
                    // Stamps touched by renumbering are refreshed with false as the last argument,
                    // whereas a single edit passes the RefreshStampData setting instead.
                    _addinApplication.StampHandler.RefreshStamp(sketchBlockInstance, testStepBase.Number, testStepBase.StampAngle, false);
                }
            }
            else
            {       
                var refEntity = modelDoc.Extension.GetObjectByPersistReference3(Convert.FromBase64String(teststep.GetStampId()), out int status);
                var sketchBlockInstance = (SketchBlockInstance)refEntity;
                _addinApplication.StampHandler.RefreshStamp(sketchBlockInstance, teststep.Number, teststep.StampAngle, _addinApplication.SettingsHandler.RefreshStampData);
            }
        }

        public bool CanExecute()
        {
            // Enabled only when the add-in is licensed.
            return _addinApplication.IsLicensed;
        }
    }
}
