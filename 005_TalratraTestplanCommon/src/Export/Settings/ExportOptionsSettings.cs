using Talratra.Testplan.Common.Export.Translators;
using Talratra.Testplan.Common.TestplanTypes;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common.Export.Settings {
  /// <summary>
  /// Holds all values for the export dialog for persistence.
  /// </summary>
  public class ExportOptionsSettings {
    public ExportOptionsSettings() {
    }

    /// <summary>
    /// Gets or sets the target file name for the export.
    /// </summary>
    /// <value>
    /// The name of the export target file.
    /// </value>
    public string TargetFileName { get; set; }

    /// <summary>
    /// Gets or sets the default type of the export file.
    /// </summary>
    /// <value>
    /// The type of the export file.
    /// </value>
    public FileTypeInfo DefaultFileType;

    /// <summary>
    /// Gets the supported export file types.
    /// </summary>
    /// <value>
    /// The supported export file types.
    /// </value>
    public List<FileTypeInfo> SupportedFileTypes { get; private set; } = new List<FileTypeInfo>();

    public string DefaultExcelTemplateFile;

    public bool DefaultHideWorksheet;

    public bool DefaultExportHeader = true;

    public bool EnableAuthorExport = true;

    public bool DefaultExportAuthorData;

    public Talratra.Testplan.Common.TestplanTypes.TestplanType DefaultTestplanType { get; set; }

    public bool EnableTestplanSelection = true;

    public List<Talratra.Testplan.Common.TestplanTypes.TestplanType> TestplanTypes { get; private set; } = new List<Talratra.Testplan.Common.TestplanTypes.TestplanType>();

    /// <summary>
    /// Keys are compared ignoring case, so test plan type names that differ only in case share one
    /// entry.
    /// </summary>
    public Dictionary<string, string> TestplanTypeToToleranceCache { get; private set; } = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
    
    public string DefaultPrefix;
    public string DefaultSuffix;
    public string DefaultExportPath;

    public bool DefaultExportPDF;

    public bool DefaultExportPDFSource;

    public bool DefaultAddCommonTolerances;

    public bool DefaultCustomToleranceActive;

    public string DefaultToleranceClass;

    public CustomToleranceInfo DefaultToleranceLength;

    public CustomToleranceInfo DefaultToleranceChamfer;

    public CustomToleranceInfo DefaultToleranceAngle;

    public bool EnablePDFExport;

    /// <summary>
    /// Prepares an export options instance based on the actual settings.
    /// </summary>
    /// <param name="commonTolerancesSettings">The common tolerances settings.</param>
    /// <returns>an export options instance.</returns>
    public ExportOptions ToExportOptions(Talratra.Testplan.Common.CommonTolerances.Settings.SettingsHandler commonTolerancesSettings) {
      // Applies the saved defaults to a fresh options object. Custom tolerances and a tolerance
      // class are mutually exclusive: exactly one of them is set.
      ExportOptions options = new ExportOptions();
      options.ExportPath = DefaultExportPath;
      options.FileType = DefaultFileType;
      options.TargetFileName = TargetFileName;
      options.TemplateFileName = DefaultExcelTemplateFile;
      options.HideWorksheet = DefaultHideWorksheet;
      options.CreatePDF = DefaultExportPDF;
      options.CreatePDFSource = DefaultExportPDFSource;
      options.Prefix = DefaultPrefix;
      options.Suffix = DefaultSuffix;
      options.TestplanType = DefaultTestplanType;
      options.ExportHeader = DefaultExportHeader;
      options.ExportAuthorData = DefaultExportAuthorData;
      options.AddCommonTolerances = DefaultAddCommonTolerances;
      if (DefaultCustomToleranceActive) {
        options.UseCustomTolerance = true;
        options.CustomToleranceAngle = DefaultToleranceAngle;
        options.CustomToleranceChamfer = DefaultToleranceChamfer;
        options.CustomToleranceLength = DefaultToleranceLength;
      }
      else {
        // The saved class is matched by exact, case-sensitive name. An empty or no longer existing
        // name leaves ToleranceClass null.
        options.ToleranceClass = commonTolerancesSettings.CommonToleranceClasses.FirstOrDefault(c => c.Name == DefaultToleranceClass);
      }
      return options;
    }

    /// <summary>
    /// Updates the settings based on the export options.
    /// </summary>
    /// <param name="exportOptions">The export options.</param>
    public void Update(ExportOptions exportOptions) {
      // This is the inverse of ToExportOptions. Any field added there must also be written back
      // here, or it will not persist.
      DefaultExportPath = exportOptions.ExportPath;
      DefaultFileType = exportOptions.FileType;
      TargetFileName = exportOptions.TargetFileName;
      DefaultExcelTemplateFile = exportOptions.TemplateFileName;
      DefaultHideWorksheet = exportOptions.HideWorksheet;
      DefaultExportPDF = exportOptions.CreatePDF;
      DefaultExportPDFSource = exportOptions.CreatePDFSource;
      DefaultPrefix = exportOptions.Prefix;
      DefaultSuffix = exportOptions.Suffix;
      DefaultTestplanType = exportOptions.TestplanType;
      DefaultExportHeader = exportOptions.ExportHeader;
      DefaultExportAuthorData = exportOptions.ExportAuthorData;
      DefaultAddCommonTolerances = exportOptions.AddCommonTolerances;
      // In custom mode DefaultToleranceClass is left unchanged and is used again once custom mode
      // is turned off.
      if (exportOptions.UseCustomTolerance) {
        DefaultCustomToleranceActive = true;
        DefaultToleranceAngle = exportOptions.CustomToleranceAngle;
        DefaultToleranceChamfer = exportOptions.CustomToleranceChamfer;
        DefaultToleranceLength = exportOptions.CustomToleranceLength;
      }
      else {
        // The custom tolerances are cleared so a later run cannot pick up stale values from a
        // previous custom setting.
        DefaultCustomToleranceActive = false;
        DefaultToleranceAngle = null;
        DefaultToleranceChamfer = null;
        DefaultToleranceLength = null;
        if(exportOptions.ToleranceClass == null) {
          // An empty name is stored rather than null, so the next lookup finds no class.
          DefaultToleranceClass = "";
        }
        else {
          DefaultToleranceClass = exportOptions.ToleranceClass.Name;
        }
      }
    }
  }
}
