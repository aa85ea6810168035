/*
 * Holds export settings: a PDF export flag and the supported file types, which start as an empty
 * list.
 */
using Talratra.Testplan.Common.JALNENOR;
using System.Collections.Generic;

namespace Talratra.Testplan.Common.Export
{
    public class CustomExportOptions
    {
        public bool EnablePdfExport { get; set; }
        public List<FileTypeInfo> SupportedFileTypes { get; set; } = new List<FileTypeInfo>();
    }
}
