using System;
using System.IO;
using System.Linq;

namespace Talratra.Testplan.Common.Settings
{
    /// <summary>
    /// Name/value settings of the application: custom (per user, in the application data folder)
    /// and common (shared, in the common settings folder, seeded from a default file).
    /// </summary>
    public class SettingsHandler : ICustomSettingsHandler
    {
        public const string SETTINGSHANDLER_NAME = "CommonSettingsHandler";

        private const string CUSTOMSETTINGS_FILENAME = "CustomApplication.settings";
        private const string COMMONSETTINGS_FILENAME = "CommonApplication.settings";

        private SettingsStore _customSettings;
        private SettingsStore _commonSettings = new SettingsStore();

        public SettingsHandler(string applicationDataPath)
        {
            ApplicationDataPath = applicationDataPath;
            _customSettings = new SettingsStore();
            if (File.Exists(CustomSettingsFileName))
            {
                _customSettings.ReadXml(CustomSettingsFileName);
            }
        }

        public string CommonSettingsPath { get; set; }
        public string ApplicationDataPath { get; set; }

        public string Name => SETTINGSHANDLER_NAME;

        private string CustomSettingsFileName => Path.Combine(ApplicationDataPath, CUSTOMSETTINGS_FILENAME);
        private string CommonSettingsFileName => Path.Combine(CommonSettingsPath, COMMONSETTINGS_FILENAME);

        /// <summary>
        /// A missing common settings file is first copied from the default file, when there is one.
        /// </summary>
        public void InitCommonSettings(string commonSettingsPath, string defaultSettingsFile)
        {
            CommonSettingsPath = commonSettingsPath;
            _commonSettings = new SettingsStore();
            if (!File.Exists(CommonSettingsFileName) && !string.IsNullOrEmpty(defaultSettingsFile) && File.Exists(defaultSettingsFile))
            {
                try
                {
                    File.Copy(defaultSettingsFile, CommonSettingsFileName);
                }
                catch (Exception)
                {
                }
            }

            if (File.Exists(CommonSettingsFileName))
            {
                _commonSettings.ReadXml(CommonSettingsFileName);
            }
        }

        public string GetCustomStringValue(string name, string defaultValue) => GetValueRow(name, _customSettings, false)?.Value ?? defaultValue;

        public bool GetCustomBoolValue(string name, bool defaultValue) => GetBoolValue(name, defaultValue, _customSettings);

        public bool GetCommonBoolValue(string name, bool defaultValue) => GetBoolValue(name, defaultValue, _commonSettings);

        public void SetCustomStringValue(string name, string value) => SetValue(name, value, _customSettings, CustomSettingsFileName);

        public void SetCustomBoolValue(string name, bool value) => SetValue(name, value.ToString(), _customSettings, CustomSettingsFileName);

        public void SetCommonBoolValue(string name, bool value) => SetValue(name, value.ToString(), _commonSettings, CommonSettingsFileName);

        private static bool GetBoolValue(string name, bool defaultValue, SettingsStore store)
        {
            var row = GetValueRow(name, store, false);
            return row != null && bool.TryParse(row.Value, out bool b) ? b : defaultValue;
        }

        /// <summary>
        /// Names match case-insensitively; rows without a name or value are ignored, except that a
        /// setter takes a row of the name without a value rather than adding a second one.
        /// </summary>
        private static SettingsStore.ValuesRow GetValueRow(string name, SettingsStore store, bool createRow)
        {
            Func<SettingsStore.ValuesRow, bool> named = r => !r.IsNameNull() && string.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase);
            var row = store.Values.FirstOrDefault(r => named(r) && !r.IsValueNull()) ?? (createRow ? store.Values.FirstOrDefault(named) : null);
            if (row == null && createRow)
            {
                row = store.Values.NewValuesRow();
                row.Name = name;
                store.Values.AddValuesRow(row);
            }
            return row;
        }

        private static void SetValue(string name, string value, SettingsStore store, string fileName)
        {
            GetValueRow(name, store, true).Value = value;
            Directory.CreateDirectory(Path.GetDirectoryName(fileName));
            try
            {
                store.WriteXml(fileName);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// The common settings read so far are written to the new folder when it has no common
        /// settings file yet (callers may set CommonSettingsPath before), then read from there.
        /// </summary>
        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            try
            {
                if (string.IsNullOrEmpty(newSettingsPath)) return;
                Directory.CreateDirectory(newSettingsPath);

                string newFile = Path.Combine(newSettingsPath, COMMONSETTINGS_FILENAME);
                if (!File.Exists(newFile)) _commonSettings.WriteXml(newFile);

                // The new file is read before the path changes, so an unreadable file leaves path
                // and values as they were.
                var store = new SettingsStore();
                store.ReadXml(newFile);
                CommonSettingsPath = newSettingsPath;
                _commonSettings = store;
            }
            catch (Exception)
            {
            }
        }
    }
}
