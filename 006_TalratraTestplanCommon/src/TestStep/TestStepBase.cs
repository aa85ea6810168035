/*
 * Defines the shared base for test steps: common export-tagged values, copying of those values,
 * and turning one step into spreadsheet rows. ToDataArray keeps the export mappings that target
 * this step's type and groups them by type info. It then calls NewDataArray once per group and
 * multi-value index. NewDataArray fills each cell through GetPropertyValue, GetTestStepValue or
 * GetCalculationValue. GetCalculationValue feeds formula variables through GetTestStepValue and
 * the same group-first lookup of PropertyValues. Derived types supply TestStepType, the public
 * Copy and Update, and can use the protected Copy to carry the base values.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraVerticalGrid.Rows;
using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.Export.Settings;
using Talratra.Testplan.Common.Export.Translators;
using Talratra.Testplan.Common.TestStep;
using Talratra.Testplan.Common.TestStep.Attributes;
using Talratra.Testplan.Common.TestplanTypes;
using SpreadsheetLight;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Abstract base for test steps, holding the values shared by every step and the
    /// reflection-driven export logic that reads them.
    /// </summary>
    public abstract class TestStepBase
    {

        #region Properties
        /// <summary>
        /// Number of repeated values the step stands for. ToDataArray multiplies it by the count of
        /// mapping groups to bound how many rows it tries to emit. Any value above 1 makes row ids
        /// carry a ".n" suffix.
        /// </summary>
        [TestStepValue("{1697E0E6-820F-4553-9B58-281AC5C651FF}", "TestStepValue_MultiValue")]
        public int MultiValue { get; set; } = 1;

        /// <summary>
        /// Exported through DimensionClassTranslator rather than as the raw enum value.
        /// </summary>
        [ExportValue("{F010FDE0-A1AE-4990-8CA8-741C2B8CCDD5}", "", "ExportValue_DimensionClass", "{dc}", "DimensionClass", typeof(Export.Translators.DimensionClassTranslator))]
        public EnumDimensionClass DimensionClass { get; set; } = EnumDimensionClass.Undefined;

        [ExportValue("{49860778-5931-4C48-84A4-FE13882E3152}", "", "ExportValue_Number", "{no}", "Number", true)]
        public int Number { get; set; }

        /// <summary>
        /// name of the characteristic in the program to show on reports and drawings
        /// </summary>
        [ExportValue("{C9438B33-115D-41FE-ABEE-9111CEA1CDD8}", "", "ExportValue_Text", "{tx}", "Text")]
        public string Text { get; set; } = "";
        /// <summary>
        /// Testplan internal description of the Measurement
        /// </summary>
        [ExportValue("{74A8DD7E-0115-4CB6-8A5E-27726073925D}", "", "ExportValue_Name", "{na}", "Name")]
        public string Name { get; set; }



        /// <summary>
        /// Rotation angle in degrees for stamp line and text
        /// </summary>
        [ExportValue("{F7FC7D45-A8A5-40A8-91D3-1A084A3877B7}", "", "ExportValue_StampAngle", "{ag}", "Angle")]
        public int StampAngle { get; set; }

        public SymbolDefinition StampStyle { get; set; }
        public bool OverwriteStampAngle { get; set; } = false;

        /// <summary>
        /// X-coordinate of the position where the start of the stamp text balloon is drawn
        /// </summary>
        [ExportValueComplex("{22869A5C-4837-45AF-B617-B6ED09852E76}", "", "ExportValue_StampPositionX", "X", "{x}", "X", typeof(PositionTranslator))]
        [ExportValueComplex("{E0013D37-EA76-424F-BCC1-8FA7282ABC45}", "", "ExportValue_StampPositionY", "Y", "{y}", "Y", typeof(PositionTranslator))]
        public PointD StampPosition { get; set; } = new PointD(0, 0);

        /// <summary>
        /// number of pages that are required to stamp the measurement. normally this property will be 1.
        /// </summary>
        [ExportValue("{A33E1182-327C-4B5F-B2DE-E015BED5FF88}", "", "ExportValue_Page", "{pg}", "Page")]
        public int Page { get; set; } = 1;

        /// <summary>
        /// list of relations to other measurements  
        /// </summary>
        public List<Relation> Relations { get; private set; } = new List<Relation>();

        /// <summary>
        /// no function yet
        /// </summary>
        public string CustomData { get; set; } = "";

        /// <summary>
        /// Read-only export form of Relations: the related steps' Number values joined with ";".
        /// For example, relations to steps 3 and 7 give "3;7".
        /// </summary>
        [ExportValue("{62ED0CF7-CB6E-42EE-B901-7216A4D617C5}", "", "ExportValue_Relations", "{r}", "Relations")]
        public string RelationsString
        {
            get
            {
                // Aggregate without a seed throws on an empty sequence, so the empty case returns
                // an empty string first.
                if (!Relations.Any())
                {
                    return "";
                }
                else
                {
                    return Relations.Select(r => r.TestStep.Number.ToString()).Aggregate((a, b) => a + ";" + b);
                }
            }
        }

        /// <summary>
        /// list of customer defined properties of the measurement
        /// </summary>
        public List<TestStepProperty> PropertyValues { get; private set; } = new List<TestStepProperty>();
        #endregion
        #region Methods


        /// <summary>
        /// copy all base test step properties from this source to targeted measurement
        /// </summary>
        /// <param name="targetTestStep"></param>
        protected void Copy(TestStepBase targetTestStep)
        {
            // Writes onto an existing target; the lists below are appended to, so entries already
            // on the target remain.
            targetTestStep.DimensionClass = DimensionClass;
            targetTestStep.Number = Number;
            targetTestStep.Text = Text;
            targetTestStep.MultiValue = MultiValue;
            targetTestStep.Name = Name;
            // The position is rebuilt from its coordinates instead of assigning StampPosition
            // itself.
            targetTestStep.StampPosition = new PointD(StampPosition.X, StampPosition.Y);
            targetTestStep.StampAngle = StampAngle;
            targetTestStep.OverwriteStampAngle = OverwriteStampAngle;
            targetTestStep.Page = Page;
            targetTestStep.CustomData = CustomData;
            // Each customer property and relation goes through its own Copy or Clone, and the
            // target receives what those return rather than the source's list entries.
            PropertyValues.ForEach(v => targetTestStep.PropertyValues.Add(v.Copy()));
            Relations.ForEach(r => targetTestStep.Relations.Add(r.Clone()));
        }


        /// <summary>
        /// Used by ToDataArray to keep only the mappings whose type info targets this kind of step.
        /// </summary>
        public abstract EnumTestStepType TestStepType { get; }

        /// <summary>
        /// copy complete measurement with all properties and return copied object
        /// </summary>
        /// <returns></returns>
        public abstract TestStepBase Copy();

        /// <summary>
        /// update properties of the current measurement with all values from the source measurement on hand
        /// </summary>
        /// <param name="sourceTestStep"></param>
        public abstract void Update(TestStepBase sourceTestStep);

        /// <summary>
        /// Creates for each MultiValue a data array with all cell values that are defined by the measurement parameter 
        /// </summary>
        /// <param name="mappings">Exported mappings, each list contains the measurement ExportValues that have the same ExportDestinationDefinition.
        /// Normally Only one item inside the each selected list</param>
        /// <param name="columnCount">number of columns in the xls file</param>
        /// <param name="addIdColumns">true if the measurement number (and multiple measurement number) must add to the data as column 0 and 1</param>
        /// <returns></returns>
        public List<string[]> ToDataArray(List<MappingDefinition> mappings, int columnCount, bool addIdColumns, ClassDefinition toleranceClass)
        {
            List<string[]> dataArrays = new List<string[]>();
            List<MappingDefinition> tempMappings = new List<MappingDefinition>();
            // Only mappings placed in a column are considered, since a mapping without a column
            // has no cell to fill.
            tempMappings.AddRange(mappings.Where(m => m.Value.TypeInfo.TestStepType == TestStepType && m.Column != null));

            
            int maxCurrent = 0;
            int allCurrent = 0;
            // allCurrent counts distinct type-info groups, each of which yields its own row per
            // pass. With MultiValue 2 and 3 groups, at most 6 rows are tried.
            allCurrent = tempMappings.GroupBy(m => m.Value.TypeInfo).Count();

            maxCurrent = MultiValue * allCurrent;

            int currentMultiValue = 1;
            // Row ids get a ".n" suffix whenever more than one row is possible, whether from
            // MultiValue or from several groups.
            bool isMultiValue = MultiValue > 1 || allCurrent > 1;

            // Deferred query, enumerated again on each pass of the loop below.
            var mappingGroups = tempMappings.GroupBy(m => m.Value.TypeInfo);
            List<List<MappingDefinition>> mappingList = new List<List<MappingDefinition>>();


            // Each pass walks every group once. A skipped group or an all-empty row lowers
            // maxCurrent, while a kept row raises currentMultiValue, so every group narrows the
            // gap by one and the loop ends. Example: MultiValue 2, one group, both rows filled.
            // maxCurrent is 2, pass one emits row .1, pass two emits row .2, then 3 > 2 stops.
            // With no mappings, maxCurrent is 0 and the body does nothing.
            bool nextCurrent = false;
            do
            {
                // Any exception inside a pass is swallowed and ends the loop, so a failing group
                // leaves the rows built so far.
                try
                {
                    foreach (var tempMapping in mappingGroups)
                    {
                        nextCurrent = false;
                       
                        if (allCurrent > 0)
                        {
                            // Only the group's first mapping decides whether the group is skipped.
                            // The group counts as having no value when that mapping's reflected
                            // property is null, or is a NominalValue whose Value is null or not
                            // positive.
                            var map = tempMapping.FirstOrDefault();
                            if (map.Value.ValueType == EnumExportValueType.Property && map.Value.TypeInfo.ExportProperty != null)
                            {
                                object v = map.Value.TypeInfo.ExportProperty.GetValue(this, null);
                                if (v == null)
                                {
                                    // A skipped group shrinks the row budget instead of advancing
                                    // the row index.
                                    maxCurrent--;
                                    nextCurrent = true;
                                }
                                if (map.Value.TypeInfo.ExportProperty.PropertyType == typeof(NominalValue))
                                {
                                    var x = v as NominalValue;
                                    // When v is null, x is null too, so a null NominalValue is not
                                    // counted twice.
                                    if (x != null && (x.Value == null || x.Value <= 0))
                                    {
                                        maxCurrent--;
                                        nextCurrent = true;
                                    }
                                }
                            }
                        }
                        if (!nextCurrent)
                        {
                            var dataArray = NewDataArray(currentMultiValue, isMultiValue, tempMapping.ToList(), columnCount, addIdColumns, toleranceClass);
                            // A row is kept only when some cell holds text. An all-null row,
                            // including the empty array NewDataArray returns for an empty flagged
                            // value, is dropped and shrinks maxCurrent.
                            if (dataArray.ToList().Where(v => !string.IsNullOrEmpty(v)).Count() > 0)
                            {
                                // mappingList stays parallel to dataArrays so the single-row step
                                // below can find the mappings behind the first row.
                                mappingList.Add(tempMapping.ToList());
                                dataArrays.Add(dataArray);
                                currentMultiValue++;
                            }
                            else { maxCurrent--; }
                        }
                        

                    }
                }
                catch (Exception ex)
                {
                    break;
                }
            }
            while (currentMultiValue <= maxCurrent);
            // If multi-value numbering was chosen but only one row came out, ".1" is stripped from
            // the mapped number cell, so "12.1" becomes "12". Only that cell is changed here, not
            // id column 1.
            if (isMultiValue && dataArrays.Count == 1)
            {
                var numberValue = mappingList.FirstOrDefault().Where(d => d.Value.ValueType == EnumExportValueType.TestStep).Select(d => d.Value).Cast<ExportValueTestStep>().Where(m => m.IsNumber).FirstOrDefault();
                var id = mappingList.FirstOrDefault().Where(m => m.Value == numberValue).FirstOrDefault();
                var dataArrayFirst = dataArrays.FirstOrDefault();
                // The mapped column shifts by 2 when id columns are prepended, matching the layout
                // NewDataArray builds.
                int idPosition = id == null ? 0 : id.Column.Position + (addIdColumns ? 2 : 0);
                if (id != null && dataArrayFirst[idPosition] != null)
                {
                    dataArrayFirst[idPosition] = dataArrayFirst[idPosition].Replace(".1", "");
                }
            }
            return dataArrays;
        }

        /// <summary>
        /// Builds one row for one group and one multi-value index. With id columns the array has
        /// two extra leading cells: column 0 holds Number, and column 1 holds Number or
        /// Number.index. For example, step 12 at index 2 gives "12" and "12.2".
        /// </summary>
        private string[] NewDataArray(int currentMultiValue, bool isMultiValue, List<MappingDefinition> mappings, int columnCount, bool addIdColumns, ClassDefinition toleranceClass)
        {
            string[] dataArray;
            // All-null row returned when a flagged value is empty, so ToDataArray drops it.
            string[] dataArrayEmpty;
            int idColumnsCount = 0;
            if (addIdColumns)
            {
                dataArray = new string[columnCount + 2];
                dataArrayEmpty = new string[columnCount + 2];
                dataArray[0] = Number.ToString();
                if (isMultiValue)
                {
                    dataArray[1] = Number.ToString() + "." + currentMultiValue.ToString();
                }
                else
                {
                    dataArray[1] = Number.ToString();
                }
                idColumnsCount = 2;
            }
            else
            {
                dataArray = new string[columnCount];
                dataArrayEmpty = new string[columnCount];
            }



            // Cells that get no value, either null from a lookup or an unhandled value type, stay
            // null.
            foreach (var mapping in mappings)
            {
                if (mapping.Column != null)
                {
                    object valueTemp = null;
                    switch (mapping.Value.ValueType)
                    {
                        case EnumExportValueType.Property:
                            valueTemp = GetPropertyValue(mapping);
                            break;
                        case EnumExportValueType.TestStep:
                            ExportValueTestStep tempValueTestStep = mapping.Value as ExportValueTestStep;

                            valueTemp = GetTestStepValue(tempValueTestStep, false, isMultiValue, currentMultiValue, toleranceClass);
                            // An IsEmptyFlag value that is null or an empty string marks the whole
                            // row as empty, discarding cells already filled.
                            if (tempValueTestStep.IsEmptyFlag)
                            {
                                if (valueTemp == null || (valueTemp.GetType() == typeof(string) && string.IsNullOrEmpty(valueTemp as string)))
                                {
                                    return dataArrayEmpty;
                                }
                            }
                            break;
                        case EnumExportValueType.Calculation:
                            valueTemp = GetCalculationValue(mapping, isMultiValue, currentMultiValue, toleranceClass);
                            break;
                    }

                    if (valueTemp != null)
                    {
                        // Position counts from the first mapped column; idColumnsCount shifts it
                        // past the id cells, so position 3 with id columns lands at index 5.
                        dataArray[mapping.Column.Position + idColumnsCount] = valueTemp.ToString();
                    }
                }
            }
            return dataArray;
        }


        /// <summary>
        /// Evaluates the mapping's formula for this step and returns the result as a string. Each
        /// parameter name in the formula is matched, ignoring case, against the
        /// CalculationShortName of the values in the same type info, and the match is turned into a
        /// TestValue.
        /// </summary>
        private object GetCalculationValue(MappingDefinition mapping, bool isMultiValue, int currentMultiValue, ClassDefinition toleranceClass)
        {
            object value = null;
            ExportValueCalculation calculation = mapping.Value as ExportValueCalculation;
            var parameters = Calculations.CalculationSolver.GetParametersFromFormula(calculation.Calculation.Formula);
            var variables = new List<Calculations.TestValue>();
            foreach (var valueName in parameters)
            {
                // A name repeated in the formula is resolved only once, because later occurrences
                // find it already in variables.
                if (!variables.Any(v => string.Equals(v.ExportValue.CalculationShortName, valueName, StringComparison.OrdinalIgnoreCase)))
                {
                    var dataExportValue = calculation.TypeInfo.Values.FirstOrDefault(v => string.Equals(v.CalculationShortName, valueName, StringComparison.OrdinalIgnoreCase));
                    var variable = new Calculations.TestValue(dataExportValue);
                    switch (dataExportValue.ValueType)
                    {
                        case EnumExportValueType.TestStep:
                            ExportValueTestStep tempValueTestStep = dataExportValue as ExportValueTestStep;
                            // Native values are requested so the formula gets numbers and enums
                            // rather than display text.
                            var tempValue = GetTestStepValue(tempValueTestStep, true, isMultiValue, currentMultiValue, toleranceClass);
                            if (tempValue != null)
                            {

                                // The runtime type picks the TestValue slot. Enums are mapped to
                                // the list entry whose Id equals the enum's integer value.
                                if (tempValue.GetType() == typeof(double))
                                {
                                    variable.ValueDouble = (double)tempValue;
                                }
                                if (tempValue.GetType() == typeof(int))
                                {
                                    variable.ValueInteger = (int)tempValue;
                                }
                                if (tempValue.GetType() == typeof(string))
                                {
                                    variable.ValueText = (string)tempValue;
                                }
                                if (tempValue.GetType().IsEnum)
                                {
                                    var list = EnumTypeInfoHelper.GetValuesByType(tempValue.GetType());
                                    variable.ValueList = list.FirstOrDefault(e => e.Id == (int)tempValue);
                                }
                            }
                            break;
                        case EnumExportValueType.Property:

                            var propertyExportValue = dataExportValue as ExportValueProperty;
                            TestStepProperty propertyValue = null;
                            // Same group-first lookup as GetPropertyValue: a value in the
                            // mapping's property group wins, otherwise the first value with the
                            // same definition is used.
                            if (propertyExportValue.TypeInfo.PropertyGroupId != Guid.Empty)
                            {
                                propertyValue = PropertyValues.FirstOrDefault(v => v.Definition == propertyExportValue.PropertyDefinition && v.GroupId == propertyExportValue.TypeInfo.PropertyGroupId);
                            }
                            if (propertyValue == null)
                            {
                                propertyValue = PropertyValues.FirstOrDefault(v => v.Definition == propertyExportValue.PropertyDefinition);
                            }
                            if (propertyValue == null)
                            {
                                // A missing customer property aborts the whole calculation with
                                // null, so the cell stays empty.
                                return value;
                            }
                            switch (propertyExportValue.PropertyDefinition.PropertyType)
                            {
                                // Unset text and numbers become "" or 0 so the formula can still
                                // be evaluated, while unset list and check values leave the
                                // variable's slot untouched.
                                case EnumPropertyType.Text:
                                    variable.ValueText = string.IsNullOrEmpty(propertyValue.ValueText) ? "" : propertyValue.ValueText;
                                    break;
                                case EnumPropertyType.Integer:
                                    variable.ValueInteger = propertyValue.ValueInteger.HasValue ? propertyValue.ValueInteger.Value : 0;
                                    break;
                                case EnumPropertyType.Float:
                                    variable.ValueDouble = propertyValue.ValueDouble.HasValue ? propertyValue.ValueDouble.Value : 0;
                                    break;
                                case EnumPropertyType.List:
                                    if (propertyValue.ValueList != null)
                                    {
                                        variable.ValueList = propertyValue.ValueList;
                                    }
                                    break;
                                case EnumPropertyType.Check:
                                    if (propertyValue.ValueBoolean.HasValue)
                                    {
                                        variable.ValueBoolean = propertyValue.ValueBoolean.Value;
                                    }
                                    break;
                            }
                            break;
                    }


                    variables.Add(variable);
                }
            }
            value = Calculations.CalculationSolver.CreateExpression(calculation.Calculation.Formula, variables).Evaluate().ToString();


            return value;
        }

        /// <summary>
        /// Reads the mapped reflected property from this step and optionally follows one or two
        /// levels of child properties. propertyName ends as the name of the deepest child read.
        /// </summary>
        private object GetTestStepValue(ExportValueTestStep exportValueTestStep, bool nativeValue, bool isMultiValue, int currentMultiValue, ClassDefinition toleranceClass)
        {
            object value = null;

            value = exportValueTestStep.ValueProperty.GetValue(this, null);
            string propertyName = "";
            object valueSub = null;
            if (value != null && exportValueTestStep.ChildProperty != null)
            {
                propertyName = exportValueTestStep.ChildProperty.Name;
                valueSub = exportValueTestStep.ChildProperty.GetValue(value, null);
            }
            // NextChildProperty is followed only when the first child produced a value.
            if (valueSub != null && exportValueTestStep.NextChildProperty != null)
            {
                propertyName = exportValueTestStep.NextChildProperty.Name;
                valueSub = exportValueTestStep.NextChildProperty.GetValue(valueSub, null);
            }
            // Number values become text with the multi-value index appended, so 12 at index 3
            // gives "12.3".
            if (exportValueTestStep.IsNumber)
            {
                if (isMultiValue)
                {
                    value = value.ToString() + "." + currentMultiValue.ToString();
                }
                else
                {
                    value = value.ToString();
                }
            }

            // A translator receives the top-level value plus the child name, not the child value.
            // nativeValue selects TranslateNative for calculations and Translate for cell text.
            if (exportValueTestStep.Translator != null)
            {
                if (nativeValue)
                {
                    value = exportValueTestStep.Translator.TranslateNative(
                        this,
                        value,
                        propertyName,
                        toleranceClass,
                        exportValueTestStep.TypeInfo);
                }
                else
                    value = exportValueTestStep.Translator.Translate(
                        this,
                        value,
                        propertyName,
                        toleranceClass,
                        exportValueTestStep.TypeInfo);

            }
            else if (value != null && exportValueTestStep.ChildProperty != null)
            {
                // Without a translator, a configured child path replaces the value with the
                // child's value, which may be null.
                value = valueSub;
            }
            return value;
        }
        /// <summary>
        /// Returns a customer property as cell text, or null when the property is missing or unset
        /// so that the cell stays empty.
        /// </summary>
        private object GetPropertyValue(MappingDefinition mapping)
        {
            object value = null;

            ExportValueProperty exportValueProperty = mapping.Value as ExportValueProperty;


            TestStepProperty propertyValue = null;
            // Guid.Empty means no property group. Otherwise a value from that group is preferred,
            // falling back to the first value with the same definition.
            if (exportValueProperty.TypeInfo.PropertyGroupId != Guid.Empty)
            {
                propertyValue = PropertyValues.FirstOrDefault(v => v.Definition == exportValueProperty.PropertyDefinition && v.GroupId == exportValueProperty.TypeInfo.PropertyGroupId);
            }
            if (propertyValue == null)
            {
                propertyValue = PropertyValues.FirstOrDefault(v => v.Definition == exportValueProperty.PropertyDefinition);
            }
            if (propertyValue == null)
            {
                return value;
            }



            switch (exportValueProperty.PropertyDefinition.PropertyType)
            {
                case EnumPropertyType.Text:
                    // Empty text counts as no value.
                    value = string.IsNullOrEmpty(propertyValue.ValueText) ? null : propertyValue.ValueText;
                    break;
                case EnumPropertyType.Integer:
                    value = propertyValue.ValueInteger.HasValue ? propertyValue.ValueInteger.ToString() : null;
                    break;
                case EnumPropertyType.Float:
                    value = propertyValue.ValueDouble.HasValue ? propertyValue.ValueDouble.ToString() : null;
                    break;
                case EnumPropertyType.List:

                    // A list value marked undefined is not exported.
                    if (propertyValue.ValueList != null && !propertyValue.ValueList.IsUndefinedValue)
                    {
                        value = propertyValue.ValueList.DisplayName;
                    }
                    break;
                case EnumPropertyType.Check:
                    if (propertyValue.ValueBoolean.HasValue)
                    {
                        // Check boxes export as "1" or "0", and an unset check gives null.
                        value = propertyValue.ValueBoolean.Value ? "1" : "0";
                    }

                    break;

            }
            return value;
        }
        #endregion

    }
}
