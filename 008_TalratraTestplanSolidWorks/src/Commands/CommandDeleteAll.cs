/*
 * Asks the user to confirm in a yes/no message box and, only on Yes, calls the stamp handler's
 * DeleteAll; the button is enabled while the add-in is licensed.
 */
using System.Windows.Forms;
using DevExpress.XtraEditors;
using Talratra.Testplan.SolidWorks.Data;
using Talratra.Testplan.SolidWorks.Properties;
using Talratra.Testplan.Common.TestStep;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

namespace Talratra.Testplan.SolidWorks.Commands
{
    /// <summary>
    /// Deletes all tep steps
    /// </summary>
    public class CommandDeleteAll : BaseCommand
    {        
        public CommandDeleteAll(ISldWorks swxApplication,
                                AddInApplication addinApplication) : base(swxApplication, addinApplication)
        {
            // Set dynamic command information
            DisplayName = Resources.Command_DeleteAll_Name;
            ToolTip = Resources.Command_DeleteAll_ToolTip;
            Hint = Resources.Command_DeleteAll_Hint;
            Position = -1;
            Id = 66105;
            ImageIndex = 5;                                    
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandTabButtonTextDisplay_e.swCommandTabButton_TextBelow;
            CallbackFunction = "CommandDeleteAllExecute";
            EnabledFunction = "CommandDeleteAllEnabled";
        }

        /// <summary>
        /// Executes command.
        /// </summary>
        public void Execute()
        {
            // Message question
            DialogResult result = XtraMessageBox.Show(Resources.Msg_DeleteAll, Resources.Message_Title_Question, MessageBoxButtons.YesNo, MessageBoxIcon.Question);

            // Any answer but Yes, including closing the box, leaves everything in place.
            if (result != DialogResult.Yes)
            {
                return;
            }

            // Nothing is deleted before this point, so the confirmation is the only step that
            // guards the call.
            _addinApplication.StampHandler.DeleteAll();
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
