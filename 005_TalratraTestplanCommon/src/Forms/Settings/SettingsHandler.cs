/*
 * Stores form layout settings in a file named form.settings under the given application data path,
 * through the base handler, and registers under the fixed name FormSettingsHandler.
 */
using Talratra.Settings.Forms;

namespace Talratra.Testplan.Common.Forms.Settings
{
    public class SettingsHandler : Talratra.Settings.Forms.SettingsHandler, ICustomSettingsHandler
    {
        public const string SETTINGSHANDLER_NAME = "FormSettingsHandler";

        private const string SETTINGS_FILENAME = "form.settings";

        public SettingsHandler(string applicationDataPath)
            : base(applicationDataPath, SETTINGS_FILENAME)
        {
        }

        public string Name
        {
            get { return SETTINGSHANDLER_NAME; }
        }

        /// <summary>
        /// Does nothing, so a changed common settings path leaves this file where it is.
        /// </summary>
        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            // nothing to do...
        }
    }
}
