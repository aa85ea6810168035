/*
 * Describes a single dimension inspection step built around one NominalValue of Length type. That
 * value is exported under the Dimension group with the same value, deviation, precision, type and
 * unit fields used by the chamfer measurements. The PropertyValueGroup on the value shares its
 * identifier with the Dimension export type. Copy creates a new step, runs the base Copy on it and
 * then copies the nominal value in. Update pulls Text and the nominal value from another dimension
 * step into this one.
 */
using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.Export.Translators;
using Talratra.Units;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Only one export type is declared, and every export entry on NominalValue names it as its
    /// group.
    /// </summary>
    [ExportType("Dimension", "ExportType_Dimension", "{910E9EB2-9200-4423-A19B-4E49F2E09CC0}")]
    public class TestStepDimension : TestStepBase
    {
        //---------------------------
        // NominalValue
        //---------------------------
        #region NominalValue
        [PropertyValueGroup("{910E9EB2-9200-4423-A19B-4E49F2E09CC0}", "PropertyGroup_Dimension_Value")]
        [ExportValueComplex("{C41209CE-B261-48AE-896F-1C8EB2F47378}", "Dimension", "ExportValue_Dimension_NominalValue",                 "Value"             , "{v}" , "Value", typeof(NominalValueTranslator))]
        [ExportValueComplex("{E1AA6CD2-1709-4970-B916-29A7B48BC213}", "Dimension", "ExportValue_Dimension_NominalValue_LowerDeviation" ,"Deviation.LowerDeviation" , "{ld}", "LowerDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{6C162D95-86EA-4677-AB02-699104FA590D}", "Dimension", "ExportValue_Dimension_NominalValue_UpperDeviation" ,"Deviation.UpperDeviation" , "{ud}", "UpperDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{2AA92F3F-C764-49A4-83B0-64262E7DAF7C}", "Dimension", "ExportValue_Dimension_NominalValue_ISO"             , "Deviation.ISODeviation"   , "{iso}", "ISODeviation")]
        [ExportValueComplex("{514936F6-1022-4890-AD1C-5CB66A863FE6}", "Dimension", "ExportValue_Dimension_NominalValue_DeviationType"   , "Deviation.DeviationType" , "{det}", "DeviationType"   , typeof(DeviationTypeTranslator))]
        [ExportValueComplex("{D41840B5-2A1B-4CE1-AA35-655099091A3C}", "Dimension", "ExportValue_Dimension_NominalValue_DeviationPrecision", "Deviation.Precision"     , "{dp}", "DeviationPrecision")]
        [ExportValueComplex("{E92668BE-EC37-4621-B8FF-B9F37018A27C}", "Dimension", "ExportValue_Dimension_Precision"                         , "Precision"                , "{p}" , "Precision")]
        [ExportValueComplex("{956D3DAF-59AD-4DBA-8AED-328DF18ED785}", "Dimension", "ExportValue_Dimension_DimensionType"                     , "ValueType"                , "{vt}", "ValueType"            , typeof(DimensionTypeTranslator))]
        [ExportValueComplex("{E7A7727B-BA5E-49DE-8B54-25363A423768}", "Dimension", "ExportValue_Dimension_UnitSign"                           , "Unit.Sign"                , "{us}", "UnitSign")]
        [ExportValueComplex("{9B9AD49F-A206-45A9-8022-126DDCB802AB}", "Dimension", "ExportValue_Dimension_UnitText"                           , "Unit.Name"                , "{ut}", "UnitText")]
        public NominalValue NominalValue { get; private set; } = new NominalValue(EnumDimensionType.Length);
        #endregion

        //---------------------------
        // Constructor
        //---------------------------
        #region Constructor
        public TestStepDimension() : base()
        {
            // Dimension steps are classed as Length. The nominal value is created with the Length
            // dimension type, and no starting value or precision is set for it here.
            DimensionClass = EnumDimensionClass.Length;
        }
        #endregion


        //---------------------------
        // TestStepType
        //---------------------------
        #region TestStepType
        [ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}", "TestStepType", typeof(TestStepTypeTranslator))]
        public override EnumTestStepType TestStepType { get { return(EnumTestStepType.Dimension); } }
        #endregion

        //---------------------------
        // Update
        //---------------------------
        #region Update
        public override void Update(TestStepBase sourceTestStep)
        {
            // The source is expected to be a dimension step, since its NominalValue is read below.
            TestStepDimension stepDimension = sourceTestStep as TestStepDimension;

            Text = sourceTestStep.Text;

            // Copies into this step's existing NominalValue, which stays the same object because
            // the property setter is private. Update does not change the number or name.
            stepDimension.NominalValue.CopyTo(this.NominalValue);
        }
        #endregion

        //---------------------------
        // Copy
        //---------------------------
        #region Copy
        public override TestStepBase Copy()
        {
            // The new step gets its own fresh NominalValue from the property initializer, and the
            // copy below fills it.
            TestStepDimension copyStep = new TestStepDimension();

            // The base Copy overload runs first, then the nominal value is copied on top.
            Copy(copyStep);

            this.NominalValue.CopyTo(copyStep.NominalValue);

            return(copyStep);
        }
        #endregion

        //---------------------------
        // ToString
        //---------------------------
        #region ToString
        public override string ToString()
        {
            // Uses the same label format as the other step types. Number 12 with Name "Bore" gives
            // "12 - Bore", and a null or empty Name leaves just "12".
            string name = Number.ToString();

            if (string.IsNullOrEmpty(this.Name) == false)
            {
                name = name + " - " + Name;
            }

            return(name);
        }
        #endregion
    }
}
