using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Talratra.Testplan.SolidWorks.FileProperties.Settings
{
    /// <summary>
    /// The file properties of the options page, kept in FileProperties.settings in the common
    /// settings folder. A missing file gives an empty list.
    /// </summary>
    public class SettingsHandler
    {
        private string _settingsFile;

        public SettingsHandler(string commonSettingsPath)
        {
            Load(commonSettingsPath);
        }

        /// <summary>
        /// The file is copied to the new folder when that folder has none, then the list is read
        /// from there.
        /// </summary>
        public void UpdateCommonSettingsPath(string newSettingsPath)
        {
            string newFile = Path.Combine(newSettingsPath, "FileProperties.settings");
            if (File.Exists(_settingsFile) && !File.Exists(newFile))
            {
                File.Copy(_settingsFile, newFile);
            }
            Load(newSettingsPath);
        }

        private void Load(string commonSettingsPath)
        {
            _settingsFile = Path.Combine(commonSettingsPath, "FileProperties.settings");
            Properties.Clear();
            if (!File.Exists(_settingsFile))
            {
                return;
            }

            foreach (var element in XDocument.Load(_settingsFile).Root.Elements("Property"))
            {
                var propertySet = PropertySetDefinition.GetByShortcut((string)element.Attribute("set"));
                var source = PropertySource.GetList().FirstOrDefault(s => s.ShortCut == (string)element.Attribute("source"));
                // An entry whose set or source is unknown is skipped.
                if (propertySet == null || source == null)
                {
                    continue;
                }

                Properties.Add(new FilePropertyInfo
                {
                    Name = (string)element.Attribute("name"),
                    PropertySet = propertySet,
                    Source = source,
                    Key = (string)element.Attribute("key"),
                    Index = (int)element.Attribute("index")
                });
            }
        }

        public List<FilePropertyInfo> Properties { get; } = new List<FilePropertyInfo>();

        public void Save()
        {
            new XDocument(new XElement("FileProperties", Properties.Select(p => new XElement("Property",
                new XAttribute("name", p.Name),
                new XAttribute("set", p.PropertySet.ShortCut),
                new XAttribute("source", p.Source.ShortCut),
                new XAttribute("key", p.Key ?? ""),
                new XAttribute("index", p.Index))))).Save(_settingsFile);
        }
    }
}
