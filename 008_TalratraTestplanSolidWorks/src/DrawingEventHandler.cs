/*
 * Listens to SolidWorks drawing events to keep the add-in's test-step projects in line with the
 * stamps in the drawing. Deletion works in two phases. The pre-delete callback only records what
 * is affected, and the next idle callback does the document edits and the cleanup. Loading from
 * and saving to document storage load and save the project data, and stamp positions are updated
 * before each save.
 */
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.SolidWorks.Data;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.SolidWorks
{
    public class DrawingEventHandler : DocumentEventHandler
    {
        private DrawingDoc doc;

        public DrawingEventHandler(ModelDoc2 modDoc, SwAddin addin) : base(modDoc, addin)
        {
            doc = (DrawingDoc)document;
        }

        public override bool AttachEventHandlers()
        {
            doc.DestroyNotify += OnDestroy;
            doc.NewSelectionNotify += OnNewSelection;
            doc.UserSelectionPostNotify += OnSelectionPostNotify;
            doc.DeleteSelectionPreNotify += OnDeleteSelectionPreNotify;
            doc.LoadFromStorageNotify += OnLoadFromStorageNotify;
            doc.SaveToStorageNotify += OnSaveToStorageNotify;
            // The idle event belongs to the application, not to this drawing, so this handler gets
            // idle calls whichever document is active until it detaches.
            iSwApp.OnIdleNotify += OnIdleNotify;
            return true;
        }

        public override bool DetachEventHandlers()
        {
            doc.DestroyNotify -= OnDestroy;
            doc.NewSelectionNotify -= OnNewSelection;
            doc.UserSelectionPostNotify -= OnSelectionPostNotify;
            doc.DeleteSelectionPreNotify -= OnDeleteSelectionPreNotify;
            doc.LoadFromStorageNotify -= OnLoadFromStorageNotify;
            doc.SaveToStorageNotify -= OnSaveToStorageNotify;
            iSwApp.OnIdleNotify -= OnIdleNotify;
            // The base detach runs only after this class has removed its own handlers.
            return base.DetachEventHandlers();
        }

        private int OnSelectionPostNotify()
        {
            return 0;
        }

        public int OnLoadFromStorageNotify()
        {
            _addInApplication.ProjectHandler.LoadData();

            return 0;
        }

        public int OnSaveToStorageNotify()
        {
            // This runs before SaveData, so any changes the position update makes are part of what
            // is saved.
            PositionUpdater.UpdateAllStampPositions(document, _addInApplication, iSwApp);

            _addInApplication.ProjectHandler.SaveData();

            return 0;
        }

        /// <summary>
        /// OnDeleteSelectionPreNotify sets this flag when sketch geometry, views or sheets are
        /// deleted. It tells the next idle pass to look for test steps whose stamps are gone.
        /// </summary>
        private bool _checkSymbols = false;
        /// <summary>
        /// Holds the persist references of stamps whose dimension was deleted. The pre-delete
        /// callback fills the list and the next idle pass empties it.
        /// </summary>
        private List<byte[]> _deletedStampIds = new List<byte[]>();

        private int OnIdleNotify()
        {
            if (_deletedStampIds.Count > 0) // Remove stamps from deleted table cells
            {
                // The current sheet is activated again and ActivateView gets an empty name before
                // any stamp is selected and deleted.
                Sheet ss = doc.GetCurrentSheet();
                doc.ActivateSheet(ss.GetName());
                doc.ActivateView("");

                foreach (byte[] _stampId in _deletedStampIds)
                {
                    int i;

                    // The stored persist reference is resolved back to a live block instance. The
                    // out error code is ignored, and a null result means the stamp no longer
                    // exists.
                    SketchBlockInstance stamp = document.Extension.GetObjectByPersistReference3(_stampId, out i);
                    
                    if (stamp == null) continue;

                    // Select with append set to false replaces the current selection, so each
                    // DeleteSelection2 call removes only this stamp and its children.
                    stamp.Select(false, null);
                    document.Extension.DeleteSelection2((int)swDeleteSelectionOptions_e.swDelete_Children);
                }

                // The list is cleared after the loop, so IDs that resolved to null are dropped and
                // not tried again.
                _deletedStampIds.Clear();

                // Both rebuilds run once per idle pass, after all stamps are removed, not once for
                // each stamp.
                document.Rebuild((int)swRebuildOptions_e.swRebuildAll);
                doc.ForceRebuild();
            }

            if (_checkSymbols) // Remove symbol from deleted drawing
            {
                bool testStepDeleted = false;

                // Checks every test step of every testplan type's project. A step is deleted when
                // its stamp can't be resolved or its block instance is hidden.
                foreach (TestplanType t in TestplanTypeHandler.Instance.GetAll())
                {
                    Project project = _addInApplication.ProjectHandler.GetProject(t);

                    foreach (TestStepBase ts in project.TestSteps)
                    {
                        int x;
                        // GetStampId returns base64 text, which is decoded back into
                        // persist-reference bytes. FromBase64String throws a FormatException on
                        // text that is not valid base64.
                        SketchBlockInstance stampObject = document.Extension.GetObjectByPersistReference3(Convert.FromBase64String(ts.GetStampId()), out x);

                        if (stampObject == null || stampObject.Visible == (int)swBlockInstanceVisibility_e.swBlockInstanceHidden)
                        {
                            _addInApplication.ProjectHandler.DeleteTestStep(ts, t);

                            testStepDeleted = true;
                        }
                    }
                }

                if (testStepDeleted)
                {
                    Sheet ss = doc.GetCurrentSheet();
                    doc.ActivateSheet(ss.GetName());
                    doc.ActivateView("");

                    document.Rebuild((int)swRebuildOptions_e.swRebuildAll);
                    doc.ForceRebuild();
                }

                // The flag is reset after the scan, so the scan runs once for each triggering
                // delete and not on every idle call.
                _checkSymbols = false;
            }

            return 0;
        }

        /// <summary>
        /// Runs before a deletion. It walks the current selection and, for each selected item,
        /// either deletes test steps at once or records work for the next idle pass.
        /// </summary>
        private int OnDeleteSelectionPreNotify()
        {
            SelectionMgr swSelMgr = (SelectionMgr)document.SelectionManager;

            var selCount = swSelMgr.GetSelectedObjectCount2(-1);

            // SolidWorks selection indices start at 1, so the loop runs from 1 to selCount
            // inclusive. A mark of -1 means any mark.
            for (int i = 1; i <= selCount; i++)
            {
                object obj;
                swSelectType_e type;

                obj = swSelMgr.GetSelectedObject6(i, -1);
                type = (swSelectType_e)swSelMgr.GetSelectedObjectType3(i, -1);

                switch (type)
                {
                    case swSelectType_e.swSelSUBSKETCHINST:
                        // For a selected stamp block, its test step is deleted right away, found
                        // by the stamp's persist reference.
                        _addInApplication.ProjectHandler.DeleteTestStepByStampId(document.Extension.GetPersistReference3(obj));

                        break;

                    case swSelectType_e.swSelDIMENSIONS:
                        // Deleting a dimension removes the test steps tied to it and returns their
                        // stamp IDs as base64. Those stamps are queued for removal in the next
                        // idle pass.
                        List<string> testStepIds = _addInApplication.ProjectHandler.DeleteTestStepsByElementId(document.Extension.GetPersistReference3(obj));
                        _deletedStampIds.AddRange(testStepIds.Select(id => Convert.FromBase64String(id)));
                        break;

                    case swSelectType_e.swSelSKETCHSEGS:
                    case swSelectType_e.swSelSKETCHPOINTS:
                    case swSelectType_e.swSelDRAWINGVIEWS:
                    case swSelectType_e.swSelSHEETS:

                        // For these types no reference is resolved here. Only the flag is set, and
                        // the idle pass then scans all test steps.
                        _checkSymbols = true;

                        break;
                }
            }

            return 0;
        }

        public int OnDestroy()
        {
            // This also removes the application-level idle handler, so a closed drawing stops
            // getting idle calls.
            DetachEventHandlers();

            return 0;
        }

        public int OnNewSelection()
        {
            return 0;
        }
    }
}
