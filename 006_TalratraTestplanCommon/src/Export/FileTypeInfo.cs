using Talratra.Testplan.Common.Properties;
using System.Collections.Generic;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// Defines supported file types for export
    /// </summary>
    public class FileTypeInfo
    {
        /// <summary>
        /// Built lazily on first access and then shared by every caller for the lifetime of the
        /// process.
        /// </summary>
        private static List<FileTypeInfo> _fileTypes = null;

        private FileTypeInfo(string displayName, string extension, string fileFilter, EnumFileType fileType)
        {
            DisplayName = displayName;
            Extension = extension;
            FileFilter = fileFilter;
            FileType = fileType;
        }

        /// <summary>
        /// Display name of the file type
        /// </summary>
        public string DisplayName { get; private set; }

        /// <summary>
        /// Type of translator
        /// </summary>
        public EnumFileType FileType { get; private set; }

        /// <summary>
        /// Extension of the file type
        /// </summary>
        public string Extension { get; private set; }

        /// <summary>
        /// Filter to use when the save file dialog is displayed
        /// </summary>
        public string FileFilter { get; private set; }

        /// <summary>
        /// Name of file type
        /// </summary>
        /// <returns>The name</returns>
        public override string ToString()
        {
            return DisplayName;
        }

        /// <summary>
        /// All available export types
        /// </summary>
        public static List<FileTypeInfo> FileTypes
        {
            get
            {
                // The null check is not locked, so two threads reading at the same time may each
                // build a list.
                if (_fileTypes == null)
                {
                    _fileTypes = new List<FileTypeInfo>();
                    // Excel and Excel with macros share EnumFileType.Excel and differ only in
                    // extension and filter, so the file type alone does not identify the entry.
                    _fileTypes.Add(new FileTypeInfo(Resources.Export_DisplayNameExcel, ".xlsx", Resources.Export_FileFilterXLSX + " (*.xlsx)|*.xlsx", EnumFileType.Excel));
                    // The filter strings use the save dialog format "label (*.ext)|*.ext".
                    _fileTypes.Add(new FileTypeInfo(Resources.Export_DisplayNameExcelWithMacros, ".xlsm", Resources.Export_FileFilterXLSXWithMacros + " (*.xlsm)|*.xlsm", EnumFileType.Excel));
                    _fileTypes.Add(new FileTypeInfo(Resources.Export_DisplayNameCSV, ".csv", Resources.Export_FileFilterCSV + " (*.csv)|*.csv", EnumFileType.Csv));
                    _fileTypes.Add(new FileTypeInfo(Resources.Export_DisplayNameJALNENOR, ".jalnenor", Resources.Export_FileFilterJALNENOR + " (*.jalnenor)|*.jalnenor", EnumFileType.Jalnenor));
                    _fileTypes.Add(new FileTypeInfo(Resources.Export_DisplayNameXml, ".xml", Resources.Export_FileFilterXml + " (*.xml)|*.xml", EnumFileType.Xml));
                }

                // The shared list is returned itself, so changes made by callers are seen by
                // everyone.
                return _fileTypes;
            }
        }
    }
}
