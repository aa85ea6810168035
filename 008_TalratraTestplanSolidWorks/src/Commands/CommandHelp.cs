/*
 * Adds a toolbar command that opens the online help page in the shell's default handler, and the
 * command is always enabled.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using Talratra.Testplan.SolidWorks.Properties;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;


namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandHelp : BaseCommand
    {

        public CommandHelp(ISldWorks swxApplication, AddInApplication addinApplication) :
            base(swxApplication, addinApplication)
        {
            DisplayName = Resources.Command_Help_Name;
            ToolTip = Resources.Command_Help_ToolTip;
            Hint = Resources.Command_Help_Hint;
            Position = -1;
            Id = 66109;
            ImageIndex = 12;
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandItemTextDisplay_e.swCommandItemTextBelow;
            CallbackFunction = "CommandHelpExecute";
            EnabledFunction = "CommandHelpEnabled";
        }

        public void Execute()
        {
            ProcessStartInfo sInfo = new ProcessStartInfo("http://wiki.vendor.example/doku.php?id=de:testplanswx:20:start");
            // Any exception from starting the process is caught and dropped, so the user sees
            // nothing when the page cannot be opened.
            try {
                Process.Start(sInfo);
            } catch (Exception) {
            }
        }

        /// <summary>
        /// Returning true keeps the button enabled whether or not there is a license or an open
        /// document.
        /// </summary>
        public bool CanExecute()
        {
            return true;
        }

    }

}
