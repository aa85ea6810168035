/*
 * Keeps an in-memory copy of per-user UI settings that is loaded from one XML file in the
 * application data folder. The settings cover splitter distances, form bounds, list-view column
 * widths, named common values and tree-node states. Each Save method adds a row or updates the
 * matching one, then rewrites the whole file at once. Load and Restore methods only read the
 * in-memory copy and fall back to the caller's default when no row matches. Most lookups compare
 * names case-insensitively. Tree-view names and list-view column tags are compared
 * case-sensitively.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using System.Collections.Generic;
using System.Data;
using System.Globalization;

namespace Talratra.Settings.Forms
{
    public class SettingsHandler
    {
        private string _applicationDataPath;
        /// <summary>
        /// Every Load and Restore method reads this copy; every Save method changes it and then
        /// writes the whole of it back to _settingsFileName.
        /// </summary>
        private ControlSettings _settings;
        private string _settingsFileName;

        /// <summary>
        /// Creates the data folder first so later writes of the settings file have a directory,
        /// then loads any existing file.
        /// </summary>
        public SettingsHandler(string applicationDataPath, string settingsFileName)
        {
            _applicationDataPath = applicationDataPath;
            if (!Directory.Exists(_applicationDataPath))
            {
                Directory.CreateDirectory(_applicationDataPath);
            }
            _settingsFileName = Path.Combine(_applicationDataPath, settingsFileName);

            //Get settings
            InitSettings();
        }

        public string ApplicationDataPath
        {
            get
            {
                return _applicationDataPath;
            }
        }

        private void InitSettings()
        {
            _settings = new ControlSettings();
            if (File.Exists(_settingsFileName))
            {
                try
                {
                    _settings.ReadXml(_settingsFileName);
                }
                catch (Exception)
                {
                    // A read that fails partway may leave some rows loaded, so the instance is
                    // replaced and every setting starts empty instead.
                    _settings = new ControlSettings();
                }
            }
        }

        public void SaveSplitterSettings(string name, int distance)
        {
            // Finds the row by name ignoring case and creates it only when none exists, so "Main"
            // and "MAIN" share one row.
            var splitter = _settings.SplitterSettings.FirstOrDefault(r => string.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase));
            if (splitter == null)
            {
                splitter = _settings.SplitterSettings.NewSplitterSettingsRow();
                splitter.Name = name;
                _settings.SplitterSettings.Rows.Add(splitter);
            }
            splitter.Distance = distance;

            //Save settings
            _settings.WriteXml(_settingsFileName);
        }

        /// <summary>
        /// Returns defaultDistance unchanged when no row with that name exists.
        /// </summary>
        public int LoadSplitterSettings(string name, int defaultDistance)
        {
            var result = defaultDistance;

            var splitter = _settings.SplitterSettings.FirstOrDefault(r => string.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase));
            if (splitter != null)
            {
                result = splitter.Distance;
            }

            return result;
        }

        public void SaveWindowSettings(Form form, string name)
        {
            var window = _settings.FormSettings.FirstOrDefault(r => string.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase));
            if (window == null)
            {
                window = _settings.FormSettings.NewFormSettingsRow();
                window.Name = name;
                _settings.FormSettings.Rows.Add(window);
            }

            // A minimized window's bounds are not stored, so the last normal size and position are
            // kept; only Mode records the minimized state. A maximized window stores its normal
            // bounds.
            if (form.WindowState != FormWindowState.Minimized)
            {
                var bounds = form.WindowState == FormWindowState.Maximized ? form.RestoreBounds : form.DesktopBounds;
                window.Top = bounds.Top;
                window.Left = bounds.Left;
                window.Width = bounds.Width;
                window.Height = bounds.Height;
            }
            // Stores the enum name, e.g. "Maximized", which RestoreWindowSettings matches after
            // trimming and upper-casing.
            window.Mode = form.WindowState.ToString();

            //Save settings
            _settings.WriteXml(_settingsFileName);
        }

        public void RestoreWindowSettings(Form form, string name)
        {
            //Get settings
            var window = _settings.FormSettings.FirstOrDefault(r => string.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase));
            // A row missing any of the five values is ignored and the form is left as it is.
            if (window != null && !window.IsHeightNull() && !window.IsLeftNull() && !window.IsWidthNull() && !window.IsTopNull() && !window.IsModeNull())
            {
                var rect = new Rectangle(window.Left, window.Top, window.Width, window.Height);
                var mode = FormWindowState.Normal;
                // Any text other than the three names leaves mode at Normal; e.g. " maximized "
                // still restores as Maximized.
                switch (window.Mode.Trim().ToUpperInvariant())
                {
                    case "NORMAL":
                        mode = FormWindowState.Normal;
                        break;
                    case "MINIMIZED":
                        mode = FormWindowState.Minimized;
                        break;
                    case "MAXIMIZED":
                        mode = FormWindowState.Maximized;
                        break;
                }
                WindowHelper.RestoreWindowsPosition(form, rect, mode);
            }
        }

        public void SaveListViewSettings(ListView listView, string name)
        {
            //Clear current list view settings
            var rows = _settings.ListViewSettings.Where(r => string.Equals(r.Context, name, StringComparison.OrdinalIgnoreCase)).ToList();
            if (rows.Count > 0)
            {
                rows.ForEach(r => _settings.ListViewSettings.RemoveListViewSettingsRow(r));
            }

            //Add columns
            foreach (ColumnHeader header in listView.Columns)
            {
                // Columns whose Tag is null or converts to an empty string are not saved; the Tag
                // text is the key that RestoreListViewSettings matches on.
                if (Convert.ToString(header.Tag) != "")
                {
                    var row = _settings.ListViewSettings.NewListViewSettingsRow();
                    row.Context = name;
                    row.ColumnName = header.Tag.ToString();
                    row.Width = header.Width;
                    _settings.ListViewSettings.AddListViewSettingsRow(row);
                }
            }
            //Save settings
            _settings.WriteXml(_settingsFileName);
        }

        public void RestoreListViewSettings(ListView listView, string name)
        {
            var rows = _settings.ListViewSettings.Where(r => !r.IsContextNull() && string.Equals(r.Context, name, StringComparison.OrdinalIgnoreCase)).ToList();

            var headers = listView.Columns.Cast<ColumnHeader>().ToList();

            foreach (var listViewRow in rows)
            {
                if (!listViewRow.IsColumnNameNull() && !listViewRow.IsWidthNull())
                {
                    // The tag match is case-sensitive, unlike the context match; saved widths for
                    // columns the list no longer has are skipped.
                    var header = headers.FirstOrDefault(c => string.Equals(Convert.ToString(c.Tag), listViewRow.ColumnName));
                    if (header != null)
                    {
                        header.Width = listViewRow.Width;
                    }
                }
            }
        }

        public bool LoadCommonBool(string name, bool defaultValue)
        {
            var result = defaultValue;

            //Read string
            var valStr = LoadCommonString(name, result.ToString());
            //Parse
            bool.TryParse(valStr, out result);

            return result;
        }

        public int LoadCommonInt(string name, int defaultValue)
        {
            var result = defaultValue;

            //Read string
            var valStr = LoadCommonString(name, result.ToString(CultureInfo.GetCultureInfo("en-US")));
            //Parse
            int.TryParse(valStr, NumberStyles.Integer, CultureInfo.GetCultureInfo("en-US"), out result);

            return result;
        }


        public string LoadCommonString(string name, string defaultValue)
        {
            var result = defaultValue;

            // Matches the name ignoring case; a missing row returns defaultValue.
            var settingRows = _settings.CommonSettings.FirstOrDefault(r => string.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase));
            if (settingRows != null)
            {
                result = settingRows.Value;
            }

            return result;
        }

        public void SaveCommonString(string name, string value)
        {
            // Same case-insensitive lookup as LoadCommonString, so a save replaces the value that
            // a load would find.
            var settingRow = _settings.CommonSettings.FirstOrDefault(r => string.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase));
            if (settingRow == null)
            {
                settingRow = _settings.CommonSettings.NewCommonSettingsRow();
                settingRow.Name = name;

                _settings.CommonSettings.Rows.Add(settingRow);
            }
            settingRow.Value = value;

            //Save settings
            _settings.WriteXml(_settingsFileName);
        }

        public void SaveCommonBool(string name, bool value)
        {
            var valStr = value.ToString();
            this.SaveCommonString(name, valStr);
        }

        public void SaveCommonInt(string name, int value)
        {
            // Uses the same culture that LoadCommonInt parses with, so the value round-trips.
            var valStr = value.ToString(CultureInfo.GetCultureInfo("en-US"));
            this.SaveCommonString(name, valStr);
        }

        public Dictionary<string, TreeNodeSetting> LoadTreeViewSettings(string name)
        {
            var result = new Dictionary<string, TreeNodeSetting>();

            // The tree name is compared case-sensitively here and in SaveTreeViewSettings, unlike
            // the other setting kinds.
            var treeViewSettings = _settings.TreeViewSettings.Where(n => !n.IsNameNull() && String.Equals(n.Name, name));
            foreach (var setting in treeViewSettings)
            {
                bool expanded = false, selected = false;
                if (!setting.IsExpandedNull())
                    expanded = setting.Expanded;

                if (!setting.IsSelectedNull())
                    selected = setting.Selected;

                // Keys are upper-cased, so rows whose keys differ only by case collapse to the
                // first one read; a missing Expanded or Selected counts as false.
                var nodeSetting = new TreeNodeSetting(setting.NodeKey.ToUpperInvariant(), expanded, selected);

                if (!result.ContainsKey(nodeSetting.NodeKey))
                {
                    result.Add(nodeSetting.NodeKey, nodeSetting);
                }
            }

            return result;
        }

        public void SaveTreeViewSettings(string name, Dictionary<string, TreeNodeSetting> treeViewSettings)
        {
            //Delete current node settings
            var currentTreeViewRows = _settings.TreeViewSettings.Where(n => !n.IsNameNull() && String.Equals(n.Name, name)).ToList();
            // Every old row for this tree is deleted rather than updated, so only the nodes in the
            // given dictionary remain for this name.
            currentTreeViewRows.ForEach(n => n.Delete());

            foreach (var node in treeViewSettings.Values)
            {
                var treeViewSetting = _settings.TreeViewSettings.NewTreeViewSettingsRow();
                treeViewSetting.Name = name;
                // The stored key comes from each node's NodeKey, not from the dictionary key it
                // was filed under.
                treeViewSetting.NodeKey = node.NodeKey;
                treeViewSetting.Expanded = node.Expanded;
                treeViewSetting.Selected = node.Selected;
                _settings.TreeViewSettings.AddTreeViewSettingsRow(treeViewSetting);
            }

            //Save settings
            _settings.WriteXml(_settingsFileName);
        }
    }
}
