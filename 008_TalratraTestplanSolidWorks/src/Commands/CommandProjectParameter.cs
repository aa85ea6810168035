/*
 * Lets a licensed user edit the current project's parameters in a dialog, and saves the project
 * only when the dialog is confirmed. While the form is open, it can request a refresh. The user
 * confirms that request with a yes/no question before the project handler updates the parameters.
 */
using System.Collections.Generic;

using DevExpress.XtraEditors;

using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.Project.UI;
using Talratra.Testplan.SolidWorks.Properties;
using System.Windows.Forms;


namespace Talratra.Testplan.SolidWorks.Commands
{
    public class CommandProjectParameter : BaseCommand
    {

        public CommandProjectParameter(ISldWorks swxApplication, AddInApplication addinApplication) :
            base(swxApplication, addinApplication)
        {
            DisplayName = Resources.Command_ProjectParameter_Name;
            ToolTip = Resources.Command_ProjectParameterc_ToolTip;
            Hint = Resources.Command_ProjectParameter_Hint;
            Position = -1;
            Id = 66112;
            ImageIndex = 14;
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandItemTextDisplay_e.swCommandItemText;
            CallbackFunction = "CommandProjectParameterExecute";
            EnabledFunction = "CommandProjectParameterEnabled";
        }

        public void Execute()
        {
            // The project is fetched before the form opens, and this same project object is the
            // one saved after OK.
            Project project = _addinApplication.ProjectHandler.GetProject();

            frmProjectParameter form = new frmProjectParameter(true, _addinApplication.SettingsHandler.FormSettings);
            // The handler is subscribed before Init, so a refresh requested while the form is open
            // reaches the handler below.
            form.RefreshParameter += ProjectParameterEditor_RefreshParameter;
            form.Init(project.Parameters);
            // Cancelling skips the save, and the form is disposed in both cases.
            if (form.ShowDialog() == DialogResult.OK) {
                _addinApplication.ProjectHandler.SaveProject(project);
            }
            form.Dispose();
        }

        private void ProjectParameterEditor_RefreshParameter(List<ProjectParameter> parameterList)
        {
            DialogResult dlgRes = XtraMessageBox.Show(Resources.Msg_RefreshProjectParameters, Resources.Message_Title_Question, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            // Answering No leaves the parameters as they are.
            if (dlgRes == DialogResult.No) {
                return;
            }

            _addinApplication.ProjectHandler.UpdateProjectParameters(parameterList);
        }

        public bool CanExecute()
        {
            // The command is disabled while the add-in is unlicensed.
            return _addinApplication.IsLicensed;
        }

    }

}
