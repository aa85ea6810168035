/*
 * Exports testplan data for the active SolidWorks document. ExportData fills the shared export
 * options from the document and from the testplan type registry. It then passes callbacks to
 * ExportHandler.RunExport, which uses them for column headers, row data, metadata, PDF files,
 * validation, author data and project lookup. Each callback reads the active document or the
 * project that the add-in's project handler returns for a testplan type. The options are saved
 * once RunExport returns; if it throws, they are not saved.
 */
using Talratra.Testplan.Common;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.Project;
using Talratra.Testplan.Common.TestplanTypes;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Talratra.Testplan.SolidWorks.Data
{
    public class CustomExportHandler
    {
        private ISldWorks _swxApplication;
        private AddInApplication _addinApplication;

        public CustomExportHandler(ISldWorks swxApplication, AddInApplication addinApplication)
        {
            _swxApplication = swxApplication;
            _addinApplication = addinApplication;
        }

        public void ExportData()
        {
            ModelDoc2 activeDoc = _swxApplication.ActiveDoc;
            // Without an active document nothing is exported, and the stored options are neither
            // changed nor saved.
            if (activeDoc == null) return;
            ExportOptionsSettings exportOptions = _addinApplication.SettingsHandler.ExportSettingsHandler.ExportOptions;

            // Only the base name is set here, so C:\parts\plate.SLDDRW gives "plate".
            exportOptions.TargetFileName = System.IO.Path.GetFileNameWithoutExtension(activeDoc.GetPathName());
            // The type list is cleared before it is refilled, so repeated exports do not pile up
            // duplicate entries.
            exportOptions.TestplanTypes.Clear();
            exportOptions.TestplanTypes.AddRange(TestplanTypeHandler.Instance.GetAll());
            exportOptions.DefaultTestplanType = TestplanTypeHandler.Instance.ActiveType;

            ExportHandler.RunExport(exportOptions, _addinApplication.SettingsHandler, DataCallback, HeaderCallback, MetaDataCallback, PDFCallback, ValidationCallback, AuthorDataCallback, ProjectDataCallback);

            _addinApplication.SettingsHandler.ExportSettingsHandler.SaveExportOptions();
        }

        private Talratra.Testplan.Common.Project.Project ProjectDataCallback(TestplanType testplanType)
        {
            return _addinApplication.ProjectHandler.GetProject(testplanType);
        }

        private byte[] AuthorDataCallback(TestplanType testplanType, string pdfFileName)
        {
            var project = _addinApplication.ProjectHandler.GetProject(testplanType);
            return _addinApplication.ProjectHandler.GetProjectData(project, pdfFileName);
        }

        /// <summary>
        /// Each test step's stamp position is updated first. Its stored element id is then resolved
        /// back to a model object, and a new step is built from that geometry, keeping the old
        /// number, angle, page and type. Each old and new pair becomes one ValidationResult. A step
        /// whose object gives no DrawingElement produces no result. The project is saved after all
        /// steps are processed.
        /// </summary>
        private List<ValidationResult> ValidationCallback(TestplanType testplanType)
        {
            List<ValidationResult> validationResults = new List<ValidationResult>();

            ModelDoc2 activeDoc = _swxApplication.ActiveDoc;
            int geometryCount;

            var project = _addinApplication.ProjectHandler.GetProject(testplanType);
            foreach(var testStep in project.TestSteps)
            {
                PositionUpdater.UpdateStampPosition(testStep, activeDoc, _addinApplication, _swxApplication as SldWorks);
                // The element id is a Base64 persist reference. Convert.FromBase64String throws
                // FormatException on invalid text, which ends the whole validation.
                object marker = activeDoc.Extension.GetObjectByPersistReference3(Convert.FromBase64String(testStep.GetElementId()), out geometryCount);
                DrawingElement element = DrawingElement.FromSwxObject(marker, activeDoc, _swxApplication.GetMathUtility());
                if (element != null)
                {
                    var newStep = _addinApplication.ProjectHandler.CreateTestStep(element, testStep.Number, testStep.StampAngle, testStep.Page, testStep.TestStepType);
                    validationResults.Add(new ValidationResult(testStep, newStep));
                }
            }
            _addinApplication.ProjectHandler.SaveProject(project, testplanType);
            return validationResults;
        }

        /// <summary>
        /// All three paths are reset to empty first. A path stays empty when its option is off or
        /// when ExportPdf returns false. For example, a TargetFileName of C:\out\plate.xlsx gives
        /// C:\out\plate.pdf and C:\out\plate_Author.pdf.
        /// </summary>
        private void PDFCallback(ExportOptions exportOptions, ref string pdfFileSource, ref string pdfFileTarget, ref string pdfFileAuthor)
        {
            pdfFileSource = "";
            pdfFileTarget = "";
            pdfFileAuthor = "";
            if (exportOptions.CreatePDF)
            {
                pdfFileTarget = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(exportOptions.TargetFileName), System.IO.Path.GetFileNameWithoutExtension(exportOptions.TargetFileName) + ".pdf");
                if (!ExportPdf(pdfFileTarget, exportOptions.TestplanType))
                    pdfFileTarget = "";
            }
            if (exportOptions.CreatePDFSource)
            {
                ModelDoc2 activeDoc = _swxApplication.ActiveDoc;
                // The source PDF goes next to the drawing and uses its base name:
                // C:\parts\plate.SLDDRW gives C:\parts\plate.pdf.
                pdfFileSource = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(activeDoc.GetPathName()), System.IO.Path.GetFileNameWithoutExtension(activeDoc.GetPathName()) + ".pdf");
                if (!ExportPdf(pdfFileSource, exportOptions.TestplanType))
                    pdfFileSource = "";
            }
            if (exportOptions.ExportAuthorData)
            {
                pdfFileAuthor = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(exportOptions.TargetFileName), System.IO.Path.GetFileNameWithoutExtension(exportOptions.TargetFileName) + "_Author.pdf");
                // Only the author PDF passes hideSymbols as true. The other two PDFs are exported
                // with the symbol layer shown.
                if (!ExportPdf(pdfFileAuthor, true, exportOptions.TestplanType))
                    pdfFileAuthor = "";
            }
        }

        /// <summary>
        /// Three fixed entries come first, with keys -1, -2 and -3: the source file name, its
        /// directory and the common tolerance. They are followed by the project's parameters,
        /// numbered from 1 in list order.
        /// </summary>
        private List<MetaDataInfo> MetaDataCallback(ExportOptions exportOptions)
        {
            var metaDataInfos = new List<MetaDataInfo>();

            ModelDoc2 activeDoc = _swxApplication.ActiveDoc;

            var sourceFileDefinition = new ParameterDefinition("SOURCEFILE") { DisplayName = "SOURCEFILE", ParameterType = EnumParameterType.Text, Rank = -1, SourceType = SourceTypeInfo.GetByKey(-1) };
            var sourceFileParameter = new ProjectParameter(sourceFileDefinition) { Value = System.IO.Path.GetFileName(activeDoc.GetPathName()) };
            var md = new MetaDataInfo(-1, sourceFileParameter.Definition.DisplayName, sourceFileParameter.Value.ToString(), sourceFileParameter.Definition);
            metaDataInfos.Add(md);

            var sourcePathDefinition = new ParameterDefinition("SOURCEPATH") { DisplayName = "SOURCEPATH", ParameterType = EnumParameterType.Text, Rank = -2, SourceType = SourceTypeInfo.GetByKey(-1) };
            var sourcePathParameter = new ProjectParameter(sourcePathDefinition) { Value = System.IO.Path.GetDirectoryName(activeDoc.GetPathName()) };
            md = new MetaDataInfo(-2, sourcePathParameter.Definition.DisplayName, sourcePathParameter.Value.ToString(), sourcePathParameter.Definition);
            metaDataInfos.Add(md);

            // The tolerance entry is added even when it is unused. Its value is empty unless
            // common tolerances are enabled and a tolerance class is set.
            string tolerancePage = "";
            if (exportOptions.AddCommonTolerances && exportOptions.ToleranceClass != null)
            {
                tolerancePage = exportOptions.ToleranceClass.Name;
            }
            var toleranceDefinition = new ParameterDefinition("COMMONTOLERANCE") { DisplayName = "COMMONTOLERANCE", ParameterType = EnumParameterType.Text, Rank = -3, SourceType = SourceTypeInfo.GetByKey(-1) };
            var toleranceParameter = new ProjectParameter(toleranceDefinition) { Value = tolerancePage };
            md = new MetaDataInfo(-3, toleranceParameter.Definition.DisplayName, toleranceParameter.Value.ToString(), toleranceParameter.Definition);
            metaDataInfos.Add(md);

            var project = _addinApplication.ProjectHandler.GetProject(exportOptions.TestplanType);
            int i = 1;
            foreach (var parameter in project.Parameters)
            {
                string parameterInfo = "";
                // Parameters whose source type key is -2 are listed with an empty value instead of
                // their own.
                if (parameter.Definition.SourceType.Key != -2)
                {
                    parameterInfo = parameter.Value.ToString();
                }
                md = new MetaDataInfo(i, parameter.Definition.DisplayName, parameterInfo, parameter.Definition);
                metaDataInfos.Add(md);
                i++;
            }
            return metaDataInfos;
        }

        private string[] HeaderCallback()
        {
            // Columns are ordered by Position, not by list order. Positions 2, 0 and 1 on columns
            // A, B and C give B, C, A.
            return _addinApplication.SettingsHandler.ExportSettingsHandler.Columns.OrderBy(c => c.Position).Select(c=>c.Name).ToArray();
        }

        private List<string[]> DataCallback(ExportOptions exportOptions)
        {
            var project = _addinApplication.ProjectHandler.GetProject(exportOptions.TestplanType);
            return project.GetTestStepData(exportOptions, _addinApplication.SettingsHandler.ExportSettingsHandler, false);
        }

        /// <summary>
        /// Leaves the symbol layer visible in the PDF.
        /// </summary>
        private bool ExportPdf(string filename, TestplanType testplanType)
        {
            return ExportPdf(filename, false, testplanType);
        }

        /// <summary>
        /// Exports every sheet, not just the active one. The symbol layer's visibility is changed
        /// only for the export and restored afterwards, also when the export throws. Returns whether
        /// the file was saved.
        /// </summary>
        private bool ExportPdf(string filename, bool hideSymbols, TestplanType testplanType)
        {
            ModelDoc2 activeDoc = _swxApplication.ActiveDoc;

            // The active document must be a drawing; for any other document type the cast yields
            // null.
            DrawingDoc drawingDoc = activeDoc as DrawingDoc;
            var symbolLayerVisible = false;

            ILayerMgr layerMgr = activeDoc.GetLayerManager();

            // The layer is looked up by the name the testplan type gives. If no such layer exists,
            // visibility is left untouched.
            Layer layer = layerMgr.GetLayer(testplanType.Layer);
            if (layer != null)
            {
                symbolLayerVisible = layer.Visible;
                layer.Visible = !hideSymbols;
            }
            try
            {
                ExportPdfData swExportData = _swxApplication.GetExportFileData((int)swExportDataFileType_e.swExportData_FileType_PDF);

                int sheetCount = drawingDoc.GetSheetCount();
                string[] sheetNames = drawingDoc.GetSheetNames();
                var sheets = new System.Runtime.InteropServices.DispatchWrapper[sheetCount];

                // Each sheet is activated to get its sheet object. As a result, the last sheet is
                // still active after the export.
                for (int i = 0; i < sheetCount; i++)
                {
                    drawingDoc.ActivateSheet(sheetNames[i]);
                    // DispatchWrapper hands each sheet to SetSheets as a COM IDispatch object.
                    sheets[i] = new System.Runtime.InteropServices.DispatchWrapper(drawingDoc.GetCurrentSheet());
                }

                swExportData.SetSheets((int)swExportDataSheetsToExport_e.swExportData_ExportSpecifiedSheets, sheets);
                swExportData.ViewPdfAfterSaving = false;

                int errors = 0;
                int warnings = 0;
                // Errors and warnings from SaveAs are not checked; its result tells whether the file
                // was saved.
                return activeDoc.Extension.SaveAs(filename, (int)swSaveAsVersion_e.swSaveAsCurrentVersion,
                                           (int)swSaveAsOptions_e.swSaveAsOptions_Silent, swExportData, ref errors,
                                           ref warnings);
            }
            finally
            {
                if (layer != null)
                {
                    layer.Visible = symbolLayerVisible;
                }
            }
        }
    }
}
