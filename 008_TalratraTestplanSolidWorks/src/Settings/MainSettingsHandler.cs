/*
 * Builds and wires all of the add-in's settings handlers when it is constructed. A common settings
 * store in the per-user application data folder comes first, and values read from it (the shared
 * settings path and the license settings file name) feed every later handler. Each handler except
 * the file-property one is added to a list so it can be looked up by name, and several are also
 * placed in static slots on ExportValueBase and TestplanTypeHandler. License values are copied
 * into a native license settings object at startup and copied back by SaveLicenseSettings.
 */
using Norverio.Common;
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.Calculations.Settings;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.CustomProperties.Settings;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.Export.Settings.JALNENOR;
using Talratra.Testplan.Common.Forms.Settings;
using Talratra.Testplan.Common.Licensing.Settings;
using Talratra.Testplan.Common.Project.Settings;
using Talratra.Testplan.Common.Settings;
using Talratra.Testplan.Common.Tables.Settings;
using Talratra.Testplan.Common.TestplanTypes;
using Talratra.Testplan.Common.TestplanTypes.Settings;
using Talratra.Testplan.SolidWorks.FileProperties.Settings;
using Talratra.Testplan.SolidWorks.Properties;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;

namespace Talratra.Testplan.SolidWorks.Settings
{
    /// <summary>
    /// Besides exposing the handlers, the class wraps single keys of the common store as typed
    /// properties; each getter passes a fallback value to the store for when the key holds nothing.
    /// </summary>
    public class MainSettingsHandler : ISettingsHandler
    {
        /// <summary>
        /// Stays null until the constructor builds it right after the common settings, so
        /// InitLicenseSettings and the LicenseSettingsFile setter can only run after that point.
        /// </summary>
        private Common.Licensing.Settings.SettingsHandler _licenseSettings = null;
        /// <summary>
        /// Filled in construction order, which is also the search order of
        /// GetCustomSettingsHandlerByName, so on a duplicate name the earlier-added handler wins.
        /// </summary>
        private List<ICustomSettingsHandler> _customSettingsHandler = new List<ICustomSettingsHandler>();
        /// <summary>
        /// Created here so InitLicenseSettings has an instance to fill; callers get this same
        /// object through NativeLicenseSettings, edit it, and then call SaveLicenseSettings to
        /// write it back.
        /// </summary>
        private Norverio.Common.Settings _nativeLicenseSettings = new Norverio.Common.Settings();
        /// <summary>
        /// Fallback name only; the constructor replaces it with the stored "LicenseSettingsFile"
        /// value when one exists.
        /// </summary>
        private string _licenseSettingsFile = "license.settings";


        /// <summary>
        /// Construction order matters. The common settings must exist first because the license
        /// settings file name and the common settings path are read from them. The property handler
        /// must exist before the tolerance and stamp-type handlers that take it, and the project
        /// handler before the JALNENOR handler.
        /// </summary>
        public MainSettingsHandler()
        {
            // The folder holding this assembly, used to find shipped default files and the license
            // DLLs.
            InstallationPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            // Per-user roaming folder; it also serves as the shared settings path when none is
            // stored (see CommonSettingPath).
            ApplicationDataPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), @"Talratra\Talratra.Testplan.SolidWorks");

            // Must run before the next line, which reads CommonSettings and would otherwise hit a
            // null reference.
            InitCommonSettings();

            _licenseSettingsFile = CommonSettings.GetCustomStringValue("LicenseSettingsFile", _licenseSettingsFile);
            // The CommonSettingPath getter reads from CommonSettings, so this is the first point
            // where the license handler can be built.
            _licenseSettings = new Common.Licensing.Settings.SettingsHandler(_licenseSettingsFile, CommonSettingPath, InstallationPath);
            _customSettingsHandler.Add(_licenseSettings);

            // Copies values out of _licenseSettings, so it has to follow the line that creates it.
            InitLicenseSettings();


            // Rooted in the per-user folder rather than the shared path, which is why
            // UpdateCommonSettingsPath does not forward to this handler.
            FormSettings = new Common.Forms.Settings.SettingsHandler(ApplicationDataPath);
            _customSettingsHandler.Add(FormSettings);

            PropertySettingsHandler = new Common.CustomProperties.Settings.SettingsHandler(CommonSettings.CommonSettingsPath, InstallationPath);
            _customSettingsHandler.Add(PropertySettingsHandler);
            // A static slot shared by all export values; a second MainSettingsHandler would
            // overwrite it, and the same holds for the calculation handler and the
            // TestplanTypeHandler fields.
            ExportValueBase.PropertySettingsHandler = PropertySettingsHandler;

            CommonToleranceSettings = new Common.CommonTolerances.Settings.SettingsHandler(CommonSettings.CommonSettingsPath, InstallationPath, PropertySettingsHandler);
            _customSettingsHandler.Add(CommonToleranceSettings);

            CalculationSettingsHandler = new Common.Calculations.Settings.SettingsHandler(CommonSettings.CommonSettingsPath);
            _customSettingsHandler.Add(CalculationSettingsHandler);
            ExportValueBase.CalculationSettingsHandler = CalculationSettingsHandler;

            ProjectParameterSettingsHandler = new Common.Project.Settings.SettingsHandler(CommonSettings.CommonSettingsPath);
            _customSettingsHandler.Add(ProjectParameterSettingsHandler);

            TableSettingsHandler = new Common.Tables.Settings.SettingsHandler(CommonSettings.CommonSettingsPath, InstallationPath, true);
            // As in the Inventor add-in: the reload seeds the table definitions from the shipped default on first start.
            TableSettingsHandler.ReloadSettings();
            _customSettingsHandler.Add(TableSettingsHandler);

            var customExportOptions = new CustomExportOptions
            {
                EnablePdfExport = true
            };

            // The supported file types must be in the options before the export handler receives
            // them on the next line.
            customExportOptions.SupportedFileTypes.AddRange(FileTypeInfo.FileTypes);
            ExportSettingsHandler = new Common.Export.Settings.SettingsHandler(CommonSettings.CommonSettingsPath, ApplicationDataPath, customExportOptions);
            _customSettingsHandler.Add(ExportSettingsHandler);

            JALNENORSettingsHandler = new Common.Export.Settings.JALNENOR.SettingsHandler(CommonSettings.CommonSettingsPath, ProjectParameterSettingsHandler);
            _customSettingsHandler.Add(JALNENORSettingsHandler);

            // Built from fixed values and Constants, this type is handed to the testplan type
            // handler below together with the tolerance and property handlers it needs.
            var defTestplanType = new TestplanType();
            defTestplanType.DisplayName = Resources.TestplanType_Default;
            defTestplanType.Layer = "TALRATRA.Testplan.SolidWorks";
            defTestplanType.SymbolDefinition = new SymbolDefinition();
            defTestplanType.SymbolDefinition.Id = "AB1234CD";
            defTestplanType.SymbolDefinition.DisplayName = Resources.SymbolDefinition_Circle;
            defTestplanType.SymbolDefinition.Color = Constants.STAMP_COLOR;
            defTestplanType.SymbolDefinition.CreateArrow = true;
            defTestplanType.SymbolDefinition.FillArrow = true;
            defTestplanType.SymbolDefinition.FontSize = Constants.STAMP_FONTSIZE;
            defTestplanType.SymbolDefinition.LineDistance = Constants.STAMP_FILLARROW_LINEDISTANCE;
            defTestplanType.SymbolDefinition.OffsetX = Constants.STAMP_INSERT_DELTA_X;
            defTestplanType.SymbolDefinition.OffsetY = Constants.STAMP_INSERT_DELTA_Y;
            defTestplanType.SymbolDefinition.Radius = Constants.STAMP_RADIUS;

            TestplanTypeSettings = new Common.TestplanTypes.Settings.SettingsHandler(CommonSettings.CommonSettingsPath, defTestplanType, CommonToleranceSettings, PropertySettingsHandler);
            TestplanTypeHandler.SettingsHandler = TestplanTypeSettings;
            TestplanTypeHandler.StampName = "VDA_Stamp_";
            // Starts with the first configured type active; if the handler holds no types,
            // FirstOrDefault leaves ActiveType null.
            TestplanTypeHandler.Instance.ActiveType = TestplanTypeSettings.TestplanTypes.FirstOrDefault();
            _customSettingsHandler.Add(TestplanTypeSettings);

            // Not added to _customSettingsHandler, so GetCustomSettingsHandlerByName never returns
            // this handler.
            FilePropertySettings = new SolidWorks.FileProperties.Settings.SettingsHandler(CommonSettings.CommonSettingsPath);
        }

        #region PROPERTIES
        public string InstallationPath { get; private set; }
        public string ApplicationDataPath { get; private set; }
        public Common.Settings.SettingsHandler CommonSettings { get; private set; }
        public Common.Forms.Settings.SettingsHandler FormSettings { get; private set; }
        public Common.CommonTolerances.Settings.SettingsHandler CommonToleranceSettings { get; private set; }
        public Common.CustomProperties.Settings.SettingsHandler PropertySettingsHandler { get; private set; }
        public Common.Calculations.Settings.SettingsHandler CalculationSettingsHandler { get; private set; }
        public Common.Project.Settings.SettingsHandler ProjectParameterSettingsHandler { get; private set; }
        public Common.Tables.Settings.SettingsHandler TableSettingsHandler { get; private set; }
        public Common.Export.Settings.SettingsHandler ExportSettingsHandler { get; private set; }
        public Common.Export.Settings.JALNENOR.SettingsHandler JALNENORSettingsHandler { get; private set; }
        public Common.TestplanTypes.Settings.SettingsHandler TestplanTypeSettings { get; private set; }
        public SolidWorks.FileProperties.Settings.SettingsHandler FilePropertySettings { get; private set; }
        /// <summary>
        /// Falls back to ApplicationDataPath, so with nothing stored the shared and per-user
        /// folders are the same. The setter only writes the key; handlers are moved to a new path
        /// by UpdateCommonSettingsPath.
        /// </summary>
        public string CommonSettingPath
        {
            get
            {
                return CommonSettings.GetCustomStringValue("CommonSettingsPath", ApplicationDataPath);
            }
            set
            {
                CommonSettings.SetCustomStringValue("CommonSettingsPath", value);
            }
        }

        /// <summary>
        /// Stored under key "OptionsPassword" in the common store; the getter returns the stored
        /// string or the fixed fallback unchanged.
        /// </summary>
        public string OptionsPassword
        {
            get
            {
                return CommonSettings.GetCustomStringValue("OptionsPassword", "<OPTIONS_PASSWORD_HASH>");
            }
            set
            {
                CommonSettings.SetCustomStringValue("OptionsPassword", value);
            }
        }

        /// <summary>
        /// The key is spelled "MultiSelectAutonumber" with a lower-case n; renaming it would stop
        /// existing stored values from being read.
        /// </summary>
        public bool MultiSelectAutoNumber
        {
            get
            {
                return CommonSettings.GetCustomBoolValue("MultiSelectAutonumber", false);
            }
            set
            {
                CommonSettings.SetCustomBoolValue("MultiSelectAutonumber", value);
            }
        }
        /// <summary>
        /// Private; read only by InitLicenseSettings and written only by SaveLicenseSettings.
        /// </summary>
        private string TrialCode
        {
            get
            {
                return CommonSettings.GetCustomStringValue("TrialCode", "<TRIAL_CODE>");
            }
            set
            {
                CommonSettings.SetCustomStringValue("TrialCode", value);
            }
        }

        /// <summary>
        /// The licence web service of the cloud mode.
        /// </summary>
        private string WebServiceUrl
        {
            // Read-only: the value comes from the stored key or, failing that, the fixed fallback,
            // and is passed to the native license settings at startup.
            get
            {
                return CommonSettings.GetCustomStringValue("WebServiceUrl", "https://license.vendor.example/");
            }
        }

        /// <summary>
        /// Empty when nothing is stored; SaveLicenseSettings fills it from the native license
        /// settings.
        /// </summary>
        private string LicenseFile
        {
            get
            {
                return CommonSettings.GetCustomStringValue("LicenseFile", "");
            }
            set
            {
                CommonSettings.SetCustomStringValue("LicenseFile", value);
            }
        }

        /// <summary>
        /// Holds the name the license handler was built with; the property can change it at run
        /// time.
        /// </summary>
        private string LicenseSettingsFile
        {
            get
            {
                return _licenseSettingsFile;
            }
            set
            {
                // Compared case-insensitively, so "License.settings" against "license.settings" is
                // treated as no change and nothing is written.
                if (!string.Equals(_licenseSettingsFile, value, StringComparison.OrdinalIgnoreCase))
                {
                    _licenseSettingsFile = value;
                    CommonSettings.SetCustomStringValue("LicenseSettingsFile", _licenseSettingsFile);
                    // Persists the new name first so the next start builds the license handler
                    // with it, then points the live handler at the new file.
                    _licenseSettings.UpdateSettingsFileName(_licenseSettingsFile);
                }
            }
        }

        /// <summary>
        /// Unlike most properties here, this uses the common bool accessors; the key is
        /// "SymbolsForActiveSheetOnly".
        /// </summary>
        public bool ActiveSheetOnly
        {
            get
            {
                return CommonSettings.GetCommonBoolValue("SymbolsForActiveSheetOnly", false);
            }
            set
            {
                CommonSettings.SetCommonBoolValue("SymbolsForActiveSheetOnly", value);
            }
        }

        public bool RefreshStampData
        {
            get
            {
                return CommonSettings.GetCommonBoolValue("RefreshStampData", false);
            }
            set
            {
                CommonSettings.SetCommonBoolValue("RefreshStampData", value);
            }
        }

        /// <summary>
        /// The stored key is "TableAddCustomTolerances", not the property name; renaming it would
        /// lose existing values.
        /// </summary>
        public bool TableAddCommonTolerances
        {
            get
            {
                return CommonSettings.GetCommonBoolValue("TableAddCustomTolerances", false);
            }
            set
            {
                CommonSettings.SetCommonBoolValue("TableAddCustomTolerances", value);
            }
        }

        /// <summary>
        /// Empty when nothing is stored.
        /// </summary>
        public string TableToleranceClass
        {
            get
            {
                return CommonSettings.GetCustomStringValue("TableToleranceClass", "");
            }
            set
            {
                CommonSettings.SetCustomStringValue("TableToleranceClass", value);
            }
        }

        /// <summary>
        /// Empty when nothing is stored.
        /// </summary>
        public string TableTableDefinition
        {
            get
            {
                return CommonSettings.GetCustomStringValue("TableTableDefinition", "");
            }
            set
            {
                CommonSettings.SetCustomStringValue("TableTableDefinition", value);
            }
        }

        /// <summary>
        /// Both set in InitLicenseSettings to DLL paths inside InstallationPath.
        /// </summary>
        public string LocalLicenseAssembly { get; private set; }
        public string CommonLicenseAssembly { get; private set; }
        #endregion

        /// <summary>
        /// Matches Name case-insensitively and returns the first hit in registration order, or null
        /// when no handler has that name.
        /// </summary>
        public ICustomSettingsHandler GetCustomSettingsHandlerByName(string name)
        {
            return _customSettingsHandler.FirstOrDefault(h => string.Equals(h.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        #region LICENSE
        public Norverio.Common.Settings NativeLicenseSettings
        {
            get
            {
                return _nativeLicenseSettings;
            }
        }

        /// <summary>
        /// Writes the native license settings back: the license file and trial code go into the
        /// common store, and the remaining values go into the license handler, which is then saved.
        /// </summary>
        public void SaveLicenseSettings()
        {
            LicenseFile = _nativeLicenseSettings.LicenseFile;
            TrialCode = _nativeLicenseSettings.TrialCode;

            // Any mode value other than Network or Cloud is stored as "LOCAL". The exact
            // upper-case strings matter, because InitLicenseSettings compares them
            // case-sensitively when reading them back.
            switch (_nativeLicenseSettings.Mode)
            {
                case EnumLicenseMode.Network:
                    _licenseSettings.LicenseMode = "NETWORK";
                    break;
                case EnumLicenseMode.Cloud:
                    _licenseSettings.LicenseMode = "CLOUD";
                    break;
                case EnumLicenseMode.Local:
                default:
                    _licenseSettings.LicenseMode = "LOCAL";
                    break;
            }
            _licenseSettings.CustomerNumber = _nativeLicenseSettings.CustomerNumber;
            _licenseSettings.ServerName = _nativeLicenseSettings.ServerName;
            _licenseSettings.Port = _nativeLicenseSettings.Port;
            _licenseSettings.TimeOut = _nativeLicenseSettings.RemoteTimeOut;
            _licenseSettings.Save();
        }
        #endregion

        #region GENERAL
        /// <summary>
        /// Sets the stored path, then passes the new path to every handler built on the shared
        /// folder and to the license and file-property handlers. FormSettings is left out because
        /// it lives in ApplicationDataPath.
        /// </summary>
        public void UpdateCommonSettingsPath(string oldPath, string newPath)
        {
            CommonSettingPath = newPath;
            CommonToleranceSettings.UpdateCommonSettingsPath(newPath);
            ProjectParameterSettingsHandler.UpdateCommonSettingsPath(newPath);
            ExportSettingsHandler.UpdateCommonSettingsPath(newPath);
            JALNENORSettingsHandler.UpdateCommonSettingsPath(newPath);
            PropertySettingsHandler.UpdateCommonSettingsPath(newPath);
            CommonSettings.UpdateCommonSettingsPath(newPath);
            TableSettingsHandler.UpdateCommonSettingsPath(newPath);
            CalculationSettingsHandler.UpdateCommonSettingsPath(newPath);
            TestplanTypeSettings.UpdateCommonSettingsPath(newPath);
            _licenseSettings.UpdateCommonSettingsPath(newPath);
            FilePropertySettings.UpdateCommonSettingsPath(newPath);
        }
        #endregion
        #region INIT_SETTINGS
        private void InitCommonSettings()
        {
            // The store itself lives in the per-user folder, and the "CommonSettingsPath" key that
            // points to the shared folder is read from this store.
            CommonSettings = new Common.Settings.SettingsHandler(ApplicationDataPath);
            _customSettingsHandler.Add(CommonSettings);

            string commonSettingsPath = CommonSettingPath;
            // Creates the shared folder on first use so the handlers built on it find an existing
            // directory.
            if (!Directory.Exists(commonSettingsPath))
            {
                Directory.CreateDirectory(commonSettingsPath);
            }

            // The shipped default file, passed together with the shared path to initialise the
            // common settings.
            var defApplicationCommonSettingsPath = Path.Combine(InstallationPath, "DefaultCommonApplication.settings");

            CommonSettings.InitCommonSettings(commonSettingsPath, defApplicationCommonSettingsPath);
        }

        private void InitLicenseSettings()
        {
            // Both DLL paths are fixed names inside the installation folder.
            CommonLicenseAssembly = Path.Combine(InstallationPath, "Norverio.Common.dll");
            LocalLicenseAssembly = Path.Combine(InstallationPath, "Norverio.Local.dll");

            _nativeLicenseSettings.ApplicationIcon = Resources.logo;
            _nativeLicenseSettings.ApplicationName = "Talratra.Testplan";
            _nativeLicenseSettings.ClientMachine = Environment.MachineName;
            _nativeLicenseSettings.LicenseFile = LicenseFile;
            _nativeLicenseSettings.LicKey = Constants.LICKEY;
            _nativeLicenseSettings.LocalHash = "<LICENSE_LOCAL_HASH>";
            // Starts at Local and switches only on an exact, case-sensitive match of "NETWORK" or
            // "CLOUD"; a value such as "network" or an empty string leaves the mode at Local.
            _nativeLicenseSettings.Mode = EnumLicenseMode.Local;
            if (string.Equals(_licenseSettings.LicenseMode, "NETWORK"))
            {
                _nativeLicenseSettings.Mode = EnumLicenseMode.Network;
            }
            if (string.Equals(_licenseSettings.LicenseMode, "CLOUD"))
            {
                _nativeLicenseSettings.Mode = EnumLicenseMode.Cloud;
            }

            _nativeLicenseSettings.ServerName = _licenseSettings.ServerName;
            _nativeLicenseSettings.Port = _licenseSettings.Port;
            _nativeLicenseSettings.RemoteTimeOut = _licenseSettings.TimeOut;
            _nativeLicenseSettings.MessageBoxErrorTitle = Resources.Message_Title_Error;
            _nativeLicenseSettings.MessageBoxInfoTitle = Resources.Message_Title_Info;
            _nativeLicenseSettings.ProductCode = "RTTPSWX";
            _nativeLicenseSettings.TrialCode = TrialCode;
            // The trial file lives in the per-user folder, so each user profile has its own.
            _nativeLicenseSettings.TrialFile = Path.Combine(ApplicationDataPath, "tr.lic");
            _nativeLicenseSettings.BuildDateAssembly = Assembly.GetExecutingAssembly().Location;
            _nativeLicenseSettings.TryToGetTrial = true;
            // AddRange appends to the list, so the three modes are present once because this runs
            // once per instance.
            _nativeLicenseSettings.AvailableModes.AddRange(new List<EnumLicenseMode>()
            {
                EnumLicenseMode.Local,
                EnumLicenseMode.Network,
                EnumLicenseMode.Cloud
            });
            _nativeLicenseSettings.WebServiceUrl = WebServiceUrl;
            _nativeLicenseSettings.CustomerNumber = _licenseSettings.CustomerNumber;
            // Taken from this assembly's version, the same assembly whose location is given as
            // BuildDateAssembly above.
            _nativeLicenseSettings.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString();
        }
        #endregion
    }
}
