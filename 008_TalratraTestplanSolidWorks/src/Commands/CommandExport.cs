/*
 * Toolbar command that exports the project data: each run creates a new CustomExportHandler for
 * the SolidWorks application and the add-in and calls ExportData.
 */
using Talratra.Testplan.SolidWorks.Data;
using Talratra.Testplan.SolidWorks.Properties;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

namespace Talratra.Testplan.SolidWorks.Commands
{
    class CommandExport : BaseCommand
    {
        public CommandExport(ISldWorks swxApplication, AddInApplication addinApplication) : base(swxApplication, addinApplication)
        {
            // Set dynamic command information
            DisplayName = Resources.Command_Export_Name;
            ToolTip = Resources.Command_Export_ToolTip;
            Hint = Resources.Command_Export_Hint;
            Position = -1;
            Id = 66107;
            ImageIndex = 9;
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandTabButtonTextDisplay_e.swCommandTabButton_TextBelow;
            CallbackFunction = "CommandExportExecute";
            EnabledFunction = "CommandExportEnabled";
        }

        /// <summary>
        /// Executes export command.
        /// </summary>
        public void Execute()
        {
            // Export data
            CustomExportHandler handler = new CustomExportHandler(_swxApplication, _addinApplication);
            // A new handler per run, so no export state is kept on the command between runs.
            handler.ExportData();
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
