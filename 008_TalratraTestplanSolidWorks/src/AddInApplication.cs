/*
 * Builds the add-in's shared objects around one SolidWorks application handle. The constructor
 * first sets process-wide hashing and TLS settings, then loads settings and starts licensing from
 * them. Last, it creates the stamp and project handlers and passes them this instance, so they can
 * reach each other through its properties.
 */
using Norverio.Common;
using Talratra.Security;
using Talratra.Testplan.SolidWorks.Data;
using Talratra.Testplan.SolidWorks.Settings;
using SolidWorks.Interop.sldworks;
using System.Net;

namespace Talratra.Testplan.SolidWorks
{
    public class AddInApplication
    {
        public bool IsLicensed { get; set; } = false;

        public AddInApplication(ISldWorks sldWorksApplication)
        {
            // These are static fields, so the values apply to every PasswordHash use in the
            // process.
            PasswordHash.HASH_BYTE_SIZE = 24;
            PasswordHash.SALT_BYTE_SIZE = 24;
            PasswordHash.PBKDF2_ITERATIONS = 10000;

            // This replaces the process-wide protocol set, so every later ServicePointManager
            // HTTPS connection is limited to TLS 1.2.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

            SldWorksApplication = sldWorksApplication;
            SettingsHandler = new MainSettingsHandler();

            // SettingsHandler has to exist first because the license manager is built from its
            // native license settings.
            LicenseManager = new LicenseManager(SettingsHandler.NativeLicenseSettings);
            LicenseManager.Init();

            // StampHandler is created before ProjectHandler is assigned, so ProjectHandler is
            // still null while StampHandler's constructor runs.
            StampHandler = new StampHandler(this, sldWorksApplication);
            ProjectHandler = new ProjectHandler(this, sldWorksApplication);
        }

        public ISldWorks SldWorksApplication { get; private set; }

        public MainSettingsHandler SettingsHandler { get; private set; }

        public LicenseManager LicenseManager { get; private set; }

        public StampHandler StampHandler { get; private set; }

        public ProjectHandler ProjectHandler { get; private set; }
    }
}
