/*
 * Adds a toolbar command that opens the add-in's information form as a modal dialog, and the
 * command is always enabled.
 */
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

using Talratra.Testplan.SolidWorks.Properties;
using Talratra.Testplan.SolidWorks.UI;


namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandInfo : BaseCommand
    {

        public CommandInfo(ISldWorks swxApplication, AddInApplication addinApplication) :
            base(swxApplication, addinApplication)
        {
            DisplayName = Resources.Command_Info_Name;
            ToolTip = Resources.Command_Info_ToolTip;
            Hint = Resources.Command_Info_Hint;
            Position = -1;
            Id = 66110;
            ImageIndex = 13;
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandItemTextDisplay_e.swCommandItemText;
            CallbackFunction = "CommandInfoExecute";
            EnabledFunction = "CommandInfoEnabled";
        }

        public void Execute()
        {
            // The form receives the add-in application, and Init runs before ShowDialog, so the
            // form is filled in before it appears. ShowDialog blocks until the user closes it.
            frmInfo form = new frmInfo(_addinApplication);
            form.Init();
            form.ShowDialog();
        }

        /// <summary>
        /// Unlike the project parameter and layer commands, this command has no license check.
        /// </summary>
        public bool CanExecute()
        {
            return true;
        }

    }

}
