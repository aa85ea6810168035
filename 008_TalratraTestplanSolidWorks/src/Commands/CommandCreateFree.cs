namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandCreateFree : BaseCommand
    {
        double[] _pointSelected;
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
        /// Stores the picked point in sheet coordinates and clears the wait flag; Z is always
        /// forced to 0 because stamps lie in the sheet plane.
        /// </summary>
        private int Mouse_MouseSelectNotify(int Ix, int Iy, double X, double Y, double Z)
        {
            _pointSelected = new double[3];
            _pointSelected[0] = X;
            _pointSelected[1] = Y;
            _pointSelected[2] = 0;
            _waitForPoint = false;

            // Returning 1 reports the notification as handled to SolidWorks.
            return 1;
        }

        /// <summary>
        /// Enabled only while a valid licence is present.
        /// </summary>
        public bool CanExecute()
        {
            return _addinApplication.IsLicensed;
        }
    }
}
