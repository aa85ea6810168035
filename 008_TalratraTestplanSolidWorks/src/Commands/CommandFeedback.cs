/*
 * Adds a toolbar command that opens the default mail client with a feedback message. The subject
 * of that message carries the add-in's assembly version, and the command is always enabled.
 */
using System;
using System.Reflection;
using System.Text;

using DevExpress.XtraEditors;

using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

using Talratra.Testplan.SolidWorks.Properties;
using System.Diagnostics;
using System.Windows.Forms;


namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandFeedback : BaseCommand
    {

        /// <summary>
        /// CallbackFunction and EnabledFunction hold method names as plain strings rather than
        /// method references, so the compiler does not check them against any method.
        /// </summary>
        public CommandFeedback(ISldWorks swxApplication, AddInApplication addinApplication) :
            base(swxApplication, addinApplication)
        {
            DisplayName = Resources.Command_Feedback_Name;
            ToolTip = Resources.Command_Feedback_ToolTip;
            Hint = Resources.Command_Feedback_Hint;
            Position = -1;
            // Each command here has its own Id, from 66108 to 66116.
            Id = 66108;
            ImageIndex = 11;
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandItemTextDisplay_e.swCommandItemTextBelow;
            CallbackFunction = "CommandFeedbackExecute";
            EnabledFunction = "CommandFeedbackEnabled";
        }

        public void Execute()
        {
            // The {VERSION} placeholder in the resource text becomes the four-part assembly
            // version, for example 2.0.0.0.
            string subject = Resources.Feedback_MailSubject.Replace("{VERSION}", Assembly.GetExecutingAssembly().GetName().Version.ToString());

            StringBuilder sb = new StringBuilder();
            sb.Append("mailto:info@vendor.example");
            sb.Append("?subject=").Append(subject);

            // With UseShellExecute set, the mailto URI goes to the shell, which opens whatever
            // mail handler is registered.
            try {
                ProcessStartInfo sInfo = new ProcessStartInfo(sb.ToString());
                sInfo.UseShellExecute = true;
                Process.Start(sInfo);
            } catch (Exception ex) {
                // If starting the mail handler fails, an error box appears. In its text, {n}
                // becomes a line break and {MESSAGE} becomes the exception text.
                XtraMessageBox.Show(Resources.Message_Error_SendFeedback.Replace(@"{n}", Environment.NewLine).Replace("{MESSAGE}", ex.Message), Resources.Message_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

        }

        public bool CanExecute()
        {
            return true;
        }

    }

}
