/*
 * Describes the export file formats on offer, pairing each localized display name with a file
 * extension, a file dialog filter string and a format category. The constructor is private, so the
 * static FileTypes list is the only source of instances. It is filled on first access and the same
 * list is returned afterwards.
 */
using System.Collections.Generic;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.Properties;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export
{
    public class FileTypeInfo
    {
        /// <summary>
        /// Stays null until FileTypes is first read; from then on it holds the one shared list.
        /// </summary>
        private static List<FileTypeInfo> _fileTypes;

        private FileTypeInfo(string displayName, string extension, string fileFilter, EnumFileType fileType)
        {
            DisplayName = displayName;
            Extension = extension;
            FileFilter = fileFilter;
            FileType = fileType;
        }

        public string DisplayName { get; private set; }

        public EnumFileType FileType { get; private set; }

        public string Extension { get; private set; }

        public string FileFilter { get; private set; }

        public static List<FileTypeInfo> FileTypes
        {
            get
            {
                // Built once; every caller receives the same mutable List instance, so an Add or
                // Remove by one caller is seen by all later readers.
                if (_fileTypes == null)
                {
                    _fileTypes = new List<FileTypeInfo>();
                    // Filter text uses the dialog form "description|pattern", giving the localized
                    // name, then " (*.xlsx)", then "|*.xlsx".
                    _fileTypes.Add(new FileTypeInfo(Resources.Export_DisplayNameExcel, ".xlsx", Resources.Export_FileFilterXLSX + " (*.xlsx)|*.xlsx", EnumFileType.Excel));
                    // Both .xlsx and .xlsm map to EnumFileType.Excel, so FileType alone cannot
                    // pick one entry; Extension tells them apart.
                    _fileTypes.Add(new FileTypeInfo(Resources.Export_DisplayNameExcelWithMacros, ".xlsm", Resources.Export_FileFilterXLSXWithMacros + " (*.xlsm)|*.xlsm", EnumFileType.Excel));
                    _fileTypes.Add(new FileTypeInfo(Resources.Export_DisplayNameCSV, ".csv", Resources.Export_FileFilterCSV + " (*.csv)|*.csv", EnumFileType.Csv));
                    _fileTypes.Add(new FileTypeInfo(Resources.Export_DisplayNameJALNENOR, ".jalnenor", Resources.Export_FileFilterJALNENOR + " (*.jalnenor)|*.jalnenor", EnumFileType.Jalnenor));
                    _fileTypes.Add(new FileTypeInfo(Resources.Export_DisplayNameXml, ".xml", Resources.Export_FileFilterXml + " (*.xml)|*.xml", EnumFileType.Xml));
                }
                return _fileTypes;
            }
        }

        /// <summary>
        /// Returns DisplayName so lists or combo boxes bound to these objects show the localized
        /// name.
        /// </summary>
        public override string ToString()
        {
            return DisplayName;
        }
    }
}
