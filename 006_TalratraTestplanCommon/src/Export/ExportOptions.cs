using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestplanTypes;

namespace Talratra.Testplan.Common.Export
{
    /// <summary>
    /// Settings for exporting to list definition file
    /// </summary>
    public class ExportOptions
    {
        /// <summary>
        /// Path where the excel file should be exported
        /// </summary>
        public string ExportPath { get; set; }

        /// <summary>
        /// File type of export file
        /// </summary>
        public FileTypeInfo FileType { get; set; }

        /// <summary>
        /// Name of target file
        /// </summary>
        public string TargetFileName { get; set; }

        /// <summary>
        /// Name of the template file
        /// </summary>
        public string TemplateFileName { get; set; }

        /// <summary>
        /// Toggle template worksheet visibility >> IsVisible = !HideWorksheets
        /// </summary>
        public bool HideWorksheet { get; set; }

        /// <summary>
        /// Defines if a header with project info should be exported
        /// </summary>
        public bool ExportHeader { get; set; } = true;

        /// <summary>
        /// Create PDF file of excel file
        /// </summary>
        public bool CreatePDF { get; set; }

        /// <summary>
        /// Create PDF file of source excel file
        /// </summary>
        public bool CreatePDFSource { get; set; }

        /// <summary>
        /// Defines if authors name should be put in their assigned column >> ExportAuthorColumn
        /// </summary>
        public bool ExportAuthorData { get; set; }

        /// <summary>
        /// Value which prepends measuring point export
        /// </summary>
        public string Prefix { get; set; }

        /// <summary>
        /// Value which appends every measuring point export
        /// </summary>
        public string Suffix { get; set; }

        /// <summary>
        /// Optional test plan type for project
        /// </summary>
        public TestplanType TestplanType { get; set; }

        /// <summary>
        /// Add project specific common tolerances
        /// </summary>
        public bool AddCommonTolerances { get; set; }

        /// <summary>
        /// Use custom tolerance
        /// </summary>
        public bool UseCustomTolerance { get; set; }

        /// <summary>
        /// Common tolerance settings for export
        /// </summary>
        public ClassDefinition ToleranceClass { get; set; }

        /// <summary>
        /// Custom tolerance for length
        /// </summary>
        public CustomToleranceInfo CustomToleranceLength { get; set; }

        /// <summary>
        /// Custom tolerance for chamfer
        /// </summary>
        public CustomToleranceInfo CustomToleranceChamfer { get; set; }

        /// <summary>
        /// Custom tolerance for angle
        /// </summary>
        public CustomToleranceInfo CustomToleranceAngle { get; set; }

        /// <summary>
        /// Update settings for custom tolerance setup
        /// </summary>
        public void UpdateCustomToleranceClass()
        {
            // When custom tolerances are off, ToleranceClass is left as it was, so a class chosen
            // earlier stays in effect.
            if (!UseCustomTolerance)
                return;

            // The negative ids keep the generated class and its sets apart from stored
            // definitions, which this code gives only non-negative ids to.
            var definition = new ClassDefinition(-12, "Custom", true);

            // Each set gets a single table row from 0 to double.MaxValue, so every nominal size
            // falls into the same row and receives the same deviation.
            var setDefinition = new SetDefinition(-1, "Length", DimensionClassInfo.GetByType(EnumDimensionClass.Length), CustomToleranceLength.Unit, SetDefinitionTypeInfo.GetByType(EnumSetDefinitionType.TableBased), true);
            // MinValue is negated to form the lower deviation; for example MinValue 0.1 and
            // MaxValue 0.2 give a band of -0.1 to +0.2.
            var rowDefinition = new TableRowDefinition() { MinValue = 0, MaxValue = double.MaxValue, LowerDeviation = -CustomToleranceLength.MinValue, UpperDeviation = CustomToleranceLength.MaxValue };
            setDefinition.TableRows.Add(rowDefinition);
            definition.Sets.Add(setDefinition);

            // Chamfer uses the length dimension class but its own unit and limits from
            // CustomToleranceChamfer.
            setDefinition = new SetDefinition(-2, "Chamfer", DimensionClassInfo.GetByType(EnumDimensionClass.Length), CustomToleranceChamfer.Unit, SetDefinitionTypeInfo.GetByType(EnumSetDefinitionType.TableBased), true);
            rowDefinition = new TableRowDefinition() { MinValue = 0, MaxValue = double.MaxValue, LowerDeviation = -CustomToleranceChamfer.MinValue, UpperDeviation = CustomToleranceChamfer.MaxValue };
            setDefinition.TableRows.Add(rowDefinition);
            definition.Sets.Add(setDefinition);

            // Angle is the only set using the angle dimension class.
            setDefinition = new SetDefinition(-3, "Angle", DimensionClassInfo.GetByType(EnumDimensionClass.Angle), CustomToleranceAngle.Unit, SetDefinitionTypeInfo.GetByType(EnumSetDefinitionType.TableBased), true);
            rowDefinition = new TableRowDefinition() { MinValue = 0, MaxValue = double.MaxValue, LowerDeviation = -CustomToleranceAngle.MinValue, UpperDeviation = CustomToleranceAngle.MaxValue };
            setDefinition.TableRows.Add(rowDefinition);
            definition.Sets.Add(setDefinition);

            // The whole class is replaced on every call, so changes to the custom values take
            // effect only after this method is called again.
            ToleranceClass = definition;
        }
    }
}
