/*
 * Copies the test steps of one testplan type into another for the open drawing, and, if chosen,
 * its parameters too. Execute asks FormCopyToLayer for the source, the target and the parameter
 * option, deletes every stamp, then walks each sheet. With the source type active it reads the
 * steps whose Page matches the sheet's page number. With the target type active it appends copies
 * of them to the target project and inserts a stamp for each. The active type is switched before
 * each parameterless GetProject call and restored at the end.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.TestStep.UI;
using Talratra.Testplan.SolidWorks.Data;
using Talratra.Testplan.SolidWorks.UI;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;
using SolidWorksTools;
using SolidWorksTools.File;
using static System.Windows.Forms.Cursor;

namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandCopyToLayer : BaseCommand
    {
        public CommandCopyToLayer(ISldWorks swxApplication, AddInApplication addinApplication) : base(swxApplication, addinApplication)
        {
            DisplayName = Properties.Resources.Command_CopyToLayer_Name;
            ToolTip = Properties.Resources.Command_CopyToLayer_ToolTip;
            Hint = Properties.Resources.Command_CopyToLayer_Hint;
            Position = -1;
            Id = 66119;
            ImageIndex = 0;
            Options = (int)(swCommandItemType_e.swToolbarItem);
            TextDisplayOptions = (int)(swCommandTabButtonTextDisplay_e.swCommandTabButton_TextBelow);
            CallbackFunction = "CommandCopyToLayerExecute";
            EnabledFunction = "CommandCopyToLayerEnabled";
        }

        public void Execute()
        {
            var testSteps = _addinApplication.ProjectHandler.GetProject().TestSteps;
            using (var form = new FormCopyToLayer(_addinApplication.SettingsHandler.FormSettings))
            {
                if (form.ShowDialog() != DialogResult.OK)
                    return;
                // Kept so the finally block can put it back.
                var curType = TestplanTypeHandler.Instance.ActiveType;
                var sourceType = form.SourceTestplan;
                var targetType = form.TargetTestplan;
                var copyParameters = form.CopyParameter;
                // The target type is active from here on, so the stamp deletion below runs with it
                // active.
                TestplanTypeHandler.Instance.ActiveType = targetType;
                try
                {
                    _addinApplication.StampHandler.DeleteAll();

                    // The target's parameters are replaced, not merged: the list is cleared and
                    // then filled with copies of every source parameter.
                    if (copyParameters)
                    {
                        var sourceProject = _addinApplication.ProjectHandler.GetProject(sourceType);
                        var targetProject = _addinApplication.ProjectHandler.GetProject(targetType);
                        targetProject.Parameters.Clear();
                        sourceProject.Parameters.ForEach(p => targetProject.Parameters.Add(p.Copy()));
                        _addinApplication.ProjectHandler.SaveProject(targetProject);
                    }

                    var activeModelDoc = (ModelDoc2)_swxApplication.ActiveDoc;
                    // The cast assumes the active document is a drawing; no check is made here.
                    var activeDrawingDoc = (DrawingDoc)activeModelDoc;
                    var mathUtility = (MathUtility)_swxApplication.GetMathUtility();
                    var vSheetNames = (Array)activeDrawingDoc.GetSheetNames();
                    var sheetList = new List<Sheet>();
                    // Sheets are collected first. A name that yields no sheet is skipped.
                    foreach (dynamic vSheetName in vSheetNames)
                    {
                        var swxSheet = (Sheet)activeDrawingDoc.Sheet[(string)vSheetName];
                        if (swxSheet == null)
                            continue;
                        sheetList.Add(swxSheet);
                    }

                    foreach (var selectedSheet in sheetList)
                    {
                        TestplanTypeHandler.Instance.ActiveType = sourceType;
                        var sourceTypeKey = TestplanTypeHandler.Instance.ActiveType.Key;
                        // The sheet is activated before GetPageNumber so that the page number
                        // belongs to this sheet.
                        activeDrawingDoc.ActivateSheet(selectedSheet.GetName());
                        activeDrawingDoc.ActivateView("");
                        var page = _addinApplication.StampHandler.GetPageNumber();
                        testSteps = _addinApplication.ProjectHandler.GetProject().TestSteps.FindAll(t => t.Page == page);
                        TestplanTypeHandler.Instance.ActiveType = targetType;
                        var targetProject = _addinApplication.ProjectHandler.GetProject();
                        foreach (var testStep in testSteps)
                        {
                            // The element id is stored as Base64 (see GetElementId) and decoded
                            // back to the persist reference that SolidWorks resolves.
                            object refEntity = activeModelDoc.Extension.GetObjectByPersistReference3(Convert.FromBase64String(testStep.GetElementId()), out int status);

                            DrawingElement elementToCopy = DrawingElement.FromSwxObject(refEntity, activeModelDoc, _swxApplication.GetMathUtility());
                            // When the referenced entity can't be turned into a drawing element,
                            // an empty DrawingElement still lets the stamp be inserted.
                            if (elementToCopy == null)
                            {
                                elementToCopy = new DrawingElement();
                            }

                            var newTestStep = testStep.Copy();
                            targetProject.TestSteps.Add(newTestStep);
                            // The project is saved before the stamp is inserted and again after
                            // it, so the state after InsertStamp is stored as well.
                            _addinApplication.ProjectHandler.SaveProject(targetProject);
                            _addinApplication.StampHandler.InsertStamp(elementToCopy, newTestStep);
                            _addinApplication.ProjectHandler.SaveProject(targetProject);
                        }
                    }
                }
                finally
                {
                    // Restores the type that was active before the copy, also when the copy throws.
                    TestplanTypeHandler.Instance.ActiveType = curType;
                }
            }
        }

        /// <summary>
        /// Always enabled, unlike the table command, which needs a license.
        /// </summary>
        public bool CanExecute()
        {
            return true;
        }
    }
}
