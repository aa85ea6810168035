/*
 * Describes a chamfer (broken edge) inspection step using two NominalValue measurements: a
 * length-typed Distance and an angle-typed Angle. It also holds a ChamferPattern that is built
 * around the step itself. The attributes tie each property to export. Every ExportValueComplex
 * names an export group that matches one of the three ExportType names, a dotted path into the
 * value such as Deviation.LowerDeviation, and a placeholder token such as {ld}, and some entries
 * add a translator type. Copy builds a fresh step, runs the base Copy on it, then copies both
 * measurements across. Update pulls Text and both measurements from another chamfer step into this
 * one.
 */
using System.Collections.Generic;
using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.Export.Translators;
using Talratra.Testplan.Common.TestStep.Attributes;
using Talratra.Units;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// The three export types name the groups used by the property attributes below. Distance and
    /// Angle reuse the same identifiers as the PropertyValueGroup on the matching property. Simple
    /// has an empty identifier and is used only by the two ChamferPattern entries, which carry no
    /// PropertyValueGroup.
    /// </summary>
    [ExportType("Distance" , "ExportType_Chamfer_Distance" , "{583D044B-22CF-485A-9ACA-255CC47C0315}")]
    [ExportType("Angle"    , "ExportType_Chamfer_Angle"    , "{E4AB6E75-4E53-4AFD-9E3B-865DD8EFA8A3}")]
    [ExportType("Simple"   , "ExportType_Chamfer_Simple"   , "")]
    public class TestStepChamfer : TestStepBase
    {
        //---------------------------
        // Distance
        //---------------------------
        #region Distance
        [PropertyValueGroup("{583D044B-22CF-485A-9ACA-255CC47C0315}", "PropertyGroup_Chamfer_Distance")]
        [TestStepValue("{3DF6B4F3-1444-4068-A708-834A184B4285}", "TestStepValue_Chamfer_Distance")]
        [ExportValueComplex("{5F407EEA-FC3F-4999-B6F3-1CD7001905F2}", "Distance", "ExportValue_Chamfer_Distance",                 "Value"             , "{v}" , "Value" , typeof(NominalValueTranslator))]
        [ExportValueComplex("{0969F083-96D5-406C-B718-6422450FCDA1}", "Distance", "ExportValue_Chamfer_Distance_LowerDeviation" , "Deviation.LowerDeviation" , "{ld}", "LowerDeviation" , typeof(DeviationTranslator))]
        [ExportValueComplex("{7621DFB7-5226-43E5-8C8C-103C1FFFE5C7}", "Distance", "ExportValue_Chamfer_Distance_UpperDeviation" , "Deviation.UpperDeviation" , "{ud}", "UppderDeviation" , typeof(DeviationTranslator))]
        [ExportValueComplex("{373D166C-0AC2-4765-97A8-C6B8236211C2}", "Distance", "ExportValue_Chamfer_Distance_ISO"             , "Deviation.ISODeviation"   , "{iso}", "ISODeviation")]
        [ExportValueComplex("{31CF3414-2458-45D3-9707-2BDC07286B9B}", "Distance", "ExportValue_Chamfer_Distance_DeviationType"   , "Deviation.DeviationType" , "{det}", "DeviationType"   , typeof(DeviationTypeTranslator))]
        [ExportValueComplex("{97403177-C268-4913-A52C-D1AB0BC8F8FA}", "Distance", "ExportValue_Chamfer_Distance_DeviationPrecision", "Deviation.Precision"     , "{dp}", "DeviationPrecision")]
        [ExportValueComplex("{870937B5-0EA4-4FF5-908D-575CFD6D3156}", "Distance", "ExportValue_Precision"                         , "Precision"                , "{p}" , "Precision")]
        [ExportValueComplex("{E2FBA7E0-FA94-435D-8CC4-980DDBF4215F}", "Distance", "ExportValue_DimensionType"                     , "ValueType"                , "{vt}", "ValueType"            , typeof(DimensionTypeTranslator))]
        [ExportValueComplex("{B0EEF6E7-7BA8-4D8D-BF6F-A14FFE52E589}", "Distance", "ExportValue_Chamfer_UnitSign"                   , "Unit.Sign"                , "{us}", "UnitSign")]
        [ExportValueComplex("{8CEEA341-83DF-4726-BD17-7AD2020AC9AA}", "Distance", "ExportValue_Chamfer_UnitText"                   , "Unit.Name"                , "{ut}", "UnitText")]
        public NominalValue Distance { get; private set; } = new NominalValue(EnumDimensionType.Length) { Value = 0.0 };
        #endregion

        //---------------------------
        // Angle
        //---------------------------
        #region Angle
        [PropertyValueGroup("{E4AB6E75-4E53-4AFD-9E3B-865DD8EFA8A3}", "PropertyGroup_Chamfer_Angle")]
        [TestStepValue("{B59321DA-92D6-4A61-BE57-9B46C1945227}", "TestStepValue_Chamfer_Angle", "AngleDeviation", "AnglePrecision")]
        [ExportValueComplex("{9AF3DC66-D24B-4CC9-910F-B87B700CBE75}", "Angle", "ExportValue_Chamfer_Angle"                , "Value"                  , "{v}" , "Value", typeof(NominalValueTranslator))]
        [ExportValueComplex("{F8B94695-7D55-481B-B54C-A3024B9CBEA6}", "Angle", "ExportValue_Chamfer_Angle_LowerDeviation", "Deviation.LowerDeviation", "{ld}", "LowerDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{70F93A6D-D17A-4EF3-AD6C-30DB0A1FE3B3}", "Angle", "ExportValue_Chamfer_Angle_UpperDeviation", "Deviation.UpperDeviation", "{ud}", "UpperDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{723497B5-3FD1-4557-BFBF-7EAD0AA9C57B}", "Angle", "ExportValue_Chamfer_Angle_ISO"            , "Deviation.ISODeviation"   , "{iso}", "ISODeviation")]
        [ExportValueComplex("{EFCCCD0A-C1C3-4D48-A3D5-09699C609D97}", "Angle", "ExportValue_Chamfer_Angle_DeviationType"  , "Deviation.DeviationType" , "{det}", "DeviationType"   , typeof(DeviationTypeTranslator))]
        [ExportValueComplex("{7D32E021-A722-4039-843A-8A13865889BF}", "Angle", "ExportValue_Chamfer_Angle_DeviationPrecision", "Deviation.Precision"    , "{dp}", "DeviationPrecision")]
        [ExportValueComplex("{06EBB846-D156-4105-B7B2-8595E4428D5A}", "Angle", "ExportValue_Precision"                        , "Precision"                , "{p}" , "Precision")]
        [ExportValueComplex("{E208C5DF-5CC7-42E5-B0C6-E76D2437CB8E}", "Angle", "ExportValue_DimensionType"                    , "ValueType"                , "{vt}", "ValueType" , typeof(DimensionTypeTranslator))]
        [ExportValueComplex("{E6C7D328-8641-4B92-9C53-F9630194A839}", "Angle", "ExportValue_Chamfer_UnitSign"                  , "Unit.Sign"                , "{us}", "UnitSign")]
        [ExportValueComplex("{D0B0E84B-9618-4DBF-9078-B02C3CFBC03B}", "Angle", "ExportValue_Chamfer_UnitText"                  , "Unit.Name"                , "{ut}", "UnitText")]
        public NominalValue Angle { get; private set; } = new NominalValue(EnumDimensionType.Angle) { Value = 0.0 };
        #endregion

        //---------------------------
        // Constructor
        //---------------------------
        #region Constructor
        public TestStepChamfer()
        {
            // Chamfer steps are classed as broken edges, whereas dimension steps set the Length
            // class.
            DimensionClass = EnumDimensionClass.BrokenEdges;

            // Property initializers have already created both values by the time the constructor
            // body runs, so their precision can be set here. Both start with precision 2 and a
            // value of 0.0.
            Distance.Precision = 2;
            Angle.Precision    = 2;

            // The pattern is created last and receives the step itself, so Distance and Angle
            // already exist with their precision set. The setter is private, so in this class the
            // pattern is only ever assigned here.
            ChamferPattern = new ChamferPattern(this);
        }
        #endregion

        //---------------------------
        // TestStepType
        //---------------------------
        #region TestStepType
        [ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}", "TestStepType", typeof(TestStepTypeTranslator))]
        public override EnumTestStepType TestStepType { get { return(EnumTestStepType.Chamfer); } }
        #endregion

        //---------------------------
        // ChamferPattern
        //---------------------------
        #region ChamferPattern
        [ExportValueComplex("{CAD13BD7-F7FA-4CCA-B5D0-71B5EDF72616}", "Simple", "ExportValue_Chamfer_PatternValue" , "Value"     , "{v}" , "Pattern")]
        [ExportValueComplex("{8BB076CE-8F2C-4C68-8BA7-4A65225BEA8D}", "Simple", "ExportValue_DimensionType"        , "ValueType" , "{dt}", "Pattern" , typeof(DimensionTypeTranslator))]
        public ChamferPattern ChamferPattern { get; private set; }
        #endregion

        //---------------------------
        // Update
        //---------------------------
        #region Update
        public override void Update(TestStepBase sourceTestStep)
        {
            // Update expects another chamfer step as its source, because the Distance and Angle of
            // that step are read below.
            TestStepChamfer stepChamfer = sourceTestStep as TestStepChamfer;

            // Update takes only Text, Distance and Angle from the source. The number, name and
            // ChamferPattern of this step are not touched here.
            Text = sourceTestStep.Text;

            // Each CopyTo call is given this step's own value as its target. The existing
            // NominalValue objects stay in place, since the setters are private and the export
            // attributes hang on these properties.
            stepChamfer.Distance.CopyTo(Distance);
            stepChamfer.Angle.CopyTo(Angle);
        }
        #endregion

        //---------------------------
        // Copy
        //---------------------------
        #region Copy
        public override TestStepBase Copy()
        {
            // The new step starts from constructor defaults, including broken-edge class,
            // precision 2 and a ChamferPattern tied to the copy rather than to this step.
            TestStepChamfer copyStep = new TestStepChamfer();

            // Hands the new step to the TestStepBase Copy overload first, so the chamfer-specific
            // values below are copied on top of whatever that sets.
            Copy(copyStep);

            // The direction is the reverse of Update: this step's values are the sources and the
            // copy's values are the targets.
            Distance.CopyTo(copyStep.Distance);
            Angle.CopyTo(   copyStep.Angle);

            // The result is typed as TestStepBase to match the override, so callers that need
            // Distance, Angle or ChamferPattern must cast it back.
            return(copyStep);
        }
        #endregion

        //---------------------------
        // ToString
        //---------------------------
        #region ToString
        public override string ToString()
        {
            // The label starts with the step number, and the name is appended only when it has
            // text. For example, Number 4 with Name "Edge" gives "4 - Edge", while a null or empty
            // Name gives just "4".
            string name = Number.ToString();

            if (string.IsNullOrEmpty(this.Name) == false)
            {
                name = name + " - " + this.Name;
            }

            return(name);
        }
        #endregion
    }
}
