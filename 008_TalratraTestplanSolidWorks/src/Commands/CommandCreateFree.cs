/*
 * Lets the user place a test-step stamp at a point clicked on the active drawing sheet. Execute
 * opens the step-type dialog, then hooks the view's mouse and pumps Windows messages until
 * Mouse_MouseSelectNotify records the click and clears the wait flag. Execute then builds a
 * DrawingElement that has only a stamp position and passes it to the stamp handler.
 */
namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandCreateFree : BaseCommand
    {
        /// <summary>
        /// Sheet point of the last click as X, Y, 0, written by the mouse handler and read by
        /// Execute once the wait loop ends.
        /// </summary>
        double[] _pointSelected;
        /// <summary>
        /// Set by Execute before waiting and cleared by the mouse handler, which ends the loop.
        /// </summary>
        bool _waitForPoint = false;

        public CommandCreateFree(global::SolidWorks.Interop.sldworks.ISldWorks swxApplication, AddInApplication addinApplication)
          : base(swxApplication, addinApplication)
        {
            DisplayName = Properties.Resources.Command_CreateFree_Name;
            ToolTip = Properties.Resources.Command_CreateFree_ToolTip;
            Hint = Properties.Resources.Command_CreateFree_Hint;

            Position = -1;

            Id = 66101;
            ImageIndex = 2;

            Options = (int)global::SolidWorks.Interop.swconst.swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)global::SolidWorks.Interop.swconst.swCommandItemType_e.swToolbarItem;
            CallbackFunction = "CommandCreateFreeExecute";
            EnabledFunction = "CommandCreateFreeEnabled";
        }

        /// <summary>
        /// Asks for the step type, waits for a point picked on the sheet and places a stamp there
        /// whose test step belongs to no drawing element.
        /// </summary>
        public void Execute()
        {
            global::SolidWorks.Interop.sldworks.ModelDoc2 document = _swxApplication.ActiveDoc;
            // Returns silently unless a drawing is active.
            if (document == null || document.GetType() != (int)global::SolidWorks.Interop.swconst.swDocumentTypes_e.swDocDRAWING)
            {
                return;
            }

            // The dialog stays undisposed until after the insert, because its SelectedTestStepType
            // is read there.
            using (var typeDialog = new UI.frmSelectTestStepType(_addinApplication.SettingsHandler.FormSettings))
            {
                if (typeDialog.ShowDialog() != System.Windows.Forms.DialogResult.OK)
                {
                    return;
                }

                var mouse = document.ActiveView.GetMouse();
                mouse.MouseSelectNotify += Mouse_MouseSelectNotify;
                _waitForPoint = true;
                // DoEvents keeps processing messages so the click can reach the handler; the loop
                // ends only when a click arrives.
                while (_waitForPoint)
                {
                    System.Windows.Forms.Application.DoEvents();
                }
                // Unsubscribing here stops later clicks from overwriting the stored point.
                mouse.MouseSelectNotify -= Mouse_MouseSelectNotify;

                // Only StampPosition is set on the element, so the stamp refers to no dimension,
                // symbol or tolerance.
                var element = new Data.DrawingElement();
                element.StampPosition = new Data.Point(_pointSelected);
                _addinApplication.StampHandler.InsertStamp(element, false, typeDialog.SelectedTestStepType);
            }
        }

        private int Mouse_MouseSelectNotify(int Ix, int Iy, double X, double Y, double Z)
        {
            // The click's Z is replaced by 0, so the stored point always lies in the sheet plane.
            _pointSelected = new double[3];
            _pointSelected[0] = X;
            _pointSelected[1] = Y;
            _pointSelected[2] = 0;
            _waitForPoint = false;

            return 1;
        }

        public bool CanExecute()
        {
            return _addinApplication.IsLicensed;
        }
    }
}
