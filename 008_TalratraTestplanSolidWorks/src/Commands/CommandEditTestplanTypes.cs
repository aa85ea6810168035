/*
 * Toolbar command that opens the testplan type options through the CommandOptions object passed in
 * at construction; it has no logic of its own and is enabled while the add-in is licensed.
 */
using Talratra.Testplan.SolidWorks.Properties;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

namespace Talratra.Testplan.SolidWorks.Commands
{
    /// <summary>
    /// Edit testplan type settings
    /// </summary>
    public class CommandEditTestplanTypes : BaseCommand
    {        
        /// <summary>
        /// Options command whose dialog this command reuses; Execute calls it directly, so it has
        /// to be set when the command is built.
        /// </summary>
        private CommandOptions _commandOptions;

        public CommandEditTestplanTypes(ISldWorks swxApplication, AddInApplication addinApplication, CommandOptions commandOptions) : base(swxApplication, addinApplication)
        {
            // Dependencies
            _commandOptions = commandOptions;

            // Set dynamic command information
            DisplayName = Resources.Command_EditTestplanTypes_Name;
            ToolTip = Resources.Command_EditTestplanTypes_ToolTip;
            Hint = Resources.Command_EditTestplanTypes_Hint;
            Position = -1;
            Id = 66115;
            ImageIndex = 8;                  
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandTabButtonTextDisplay_e.swCommandTabButton_TextBelow;
            CallbackFunction = "CommandEditTestplanTypesExecute";
            EnabledFunction = "CommandEditTestplanTypesEnabled";
        }

        /// <summary>
        /// Executes command.
        /// </summary>
        public void Execute()
        {
            // Open edit dialog
            _commandOptions.ShowTestplanTypeOptions();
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
