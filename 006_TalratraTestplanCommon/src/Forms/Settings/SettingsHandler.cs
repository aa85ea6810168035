using Talratra.Settings.Enterprise;

namespace Talratra.Testplan.Common.Forms.Settings
{
    /// <summary>
    /// Form layout settings stored in their own file through the base forms settings handler.
    /// </summary>
    public class SettingsHandler : Talratra.Settings.Forms.SettingsHandler, ICustomSettingsHandler
    {
        /// <summary>
        /// Name of handler.
        /// </summary>
        public const string SETTINGSHANDLER_NAME = "FormSettingsHandler";

        /// <summary>
        /// Name of settings file.
        /// </summary>
        private const string SETTINGS_FILENAME = "form.settings";

        public SettingsHandler(string applicationDataPath) : base(applicationDataPath, SETTINGS_FILENAME)
        {
        }

        /// <summary>
        /// Name of handler.
        /// </summary>
        public string Name
        {
            get { return SETTINGSHANDLER_NAME; }
        }

        /// <summary>
        /// Hides the base method and does nothing, so the form settings file stays where it is when
        /// the common settings path changes.
        /// </summary>
        public new void UpdateCommonSettingsPath(string newSettingsPath)
        {
            // not used
        }
    }
}
