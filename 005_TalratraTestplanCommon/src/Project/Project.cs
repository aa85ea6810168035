using System;
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Project
{
    /// <summary>
    /// The test plan of one drawing and one test plan type: its test steps and project parameters.
    /// </summary>
    public class Project : INumberValidator
    {
        public string DrawingFile { get; set; }
        public List<TestStepBase> TestSteps { get; private set; } = new List<TestStepBase>();
        public List<ProjectParameter> Parameters { get; private set; } = new List<ProjectParameter>();

        /// <summary>
        /// A negative page counts steps on all pages. The result is the highest number plus one,
        /// not the first gap: numbers 3 and 7 on page 2 give 8. With no matching steps it gives 1.
        /// </summary>
        public int GetNextTestStepNumber(int page)
        {
            var steps = page > -1 ? TestSteps.Where(t => t.Page == page).ToList() : TestSteps;
            return steps.Count > 0 ? steps.Max(t => t.Number) + 1 : 1;
        }

        public List<string[]> GetTestStepData(ExportOptions exportOptions, Export.Settings.SettingsHandler exportSettings, bool addIdColumns)
        {
            // The custom tolerance class is refreshed before ToleranceClass is read for the export.
            exportOptions.UpdateCustomToleranceClass();
            return GetTestStepData(exportSettings.Mappings, exportSettings.Columns.Count, exportOptions.ToleranceClass, addIdColumns);
        }

        /// <summary>
        /// Sorts the steps in place by number. Every step is tried, so one failing step does not
        /// hide errors in the others; any error throws for the whole export.
        /// </summary>
        public List<string[]> GetTestStepData(List<MappingDefinition> mappings, int columns, ClassDefinition toleranceClass, bool addIdColumns)
        {
            var dataList = new List<string[]>();
            TestSteps.Sort(new SortTestStepByNumber());
            var errors = new List<ExportError>();
            foreach (TestStepBase testStep in TestSteps)
            {
                try
                {
                    dataList.AddRange(testStep.ToDataArray(mappings, columns, addIdColumns, toleranceClass));
                }
                catch (Exception ex)
                {
                    errors.Add(new ExportError(testStep.Number.ToString(), TestStepTypeInfo.GetByType(testStep.TestStepType).DisplayName, ex.Message, ex.InnerException));
                }
            }

            if (errors.Count > 0)
            {
                throw new ExportException(errors);
            }

            return dataList;
        }

        public bool ValidateNumber(int number)
        {
            return ValidateNumber(number, -1);
        }

        /// <summary>
        /// True when no step uses the number; page -1 means all pages.
        /// </summary>
        public bool ValidateNumber(int number, int page)
        {
            return !TestSteps.Any(t => t.Number == number && (page == -1 || t.Page == page));
        }
    }
}
