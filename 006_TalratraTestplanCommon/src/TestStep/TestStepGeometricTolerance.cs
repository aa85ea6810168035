/*
 * Describes a geometric tolerance step as a set of free text fields: a symbol, two tolerances,
 * three datums and notes. Each field is exported under the Gtol group with its own placeholder
 * token. Unlike the chamfer and dimension steps, it has no NominalValue and no PropertyValueGroup,
 * and its dimension type is fixed at Other. Copy and Update both move the same seven text fields,
 * in the same order, from one step to the other.
 */
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Export;
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.Export.Translators;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// The Gtol export type has an empty identifier. All text-field exports below, plus the fixed
    /// DimensionType, name Gtol as their group.
    /// </summary>
    [ExportType("Gtol", "ExportType_GeometricTolerance", "")]
    public class TestStepGeometricTolerance : TestStepBase
    {
        //---------------------------
        // TestStepType
        //---------------------------
        #region TestStepType
        [ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}", "TestStepType", typeof(TestStepTypeTranslator))]
        public override EnumTestStepType TestStepType { get { return(EnumTestStepType.GeometricTolerance); } }
        #endregion

        //---------------------------
        // Symbol
        //---------------------------
        #region
        [ExportValue("{CAB1707D-75CA-4206-A522-06BD848A94D5}", "Gtol", "ExportValue_GTol_Symbol", "{sy}", "Symbol")]
        public string Symbol { get; set; }
        #endregion

        //---------------------------
        // Tolerance1
        //---------------------------
        #region Tolerance1
        [ExportValue("{41F6560C-DAE3-4CF4-B256-2D578B78C38F}", "Gtol", "ExportValue_GTol_Tolerance1", "{t1}", "Tolerance1")]
        public string Tolerance1 { get; set; }
        #endregion

        //---------------------------
        // Tolerance2
        //---------------------------
        #region Tolerance2
        [ExportValue("{6648C719-2B8F-45C9-95FE-D4E053FCB98E}", "Gtol", "ExportValue_GTol_Tolerance2", "{t2}", "Tolerance2")]
        public string Tolerance2 { get; set; }
        #endregion

        //---------------------------
        // Datum1
        //---------------------------
        #region Datum1
        [ExportValue("{1F28DE36-4DDA-4BA1-893A-199D5AE60D82}", "Gtol", "ExportValue_GTol_Datum1", "{d1}", "Datum1")]
        public string Datum1 { get; set; }
        #endregion

        //---------------------------
        // Datum2
        //---------------------------
        #region Datum2
        [ExportValue("{7CAB531A-C3BD-4C28-AEDE-BA64B9FA0B5F}", "Gtol", "ExportValue_GTol_Datum2", "{d2}", "Datum2")]
        public string Datum2 { get; set; }
        #endregion

        //---------------------------
        // Datum3
        //---------------------------
        #region
        [ExportValue("{D9FCDFA1-2272-41ED-BAF5-34C75CBF7123}", "Gtol", "ExportValue_GTol_Datum3", "{d3}", "Datum3")]
        public string Datum3 { get; set; }
        #endregion

        //---------------------------
        // Notes
        //---------------------------
        #region Notes
        [ExportValue("{80E45735-8598-4927-BA32-BC530386FE4C}", "Gtol", "ExportValue_GTol_Notes", "{nt}", "Note")]
        public string Notes { get; set; }
        #endregion

        //---------------------------
        // DimensionType
        //---------------------------
        #region DimensionType
        [ExportValue("{BABD7266-BC56-4C74-AE7A-A6AC3492B935}", "Gtol", "ExportValue_GTol_DimensionType", "{dt}", "DimensionType", typeof(DimensionTypeTranslator))]
        public EnumDimensionType DimensionType { get { return(EnumDimensionType.Other); } }
        #endregion

        //---------------------------
        // Update
        //---------------------------
        #region Update
        public override void Update(TestStepBase sourceTestStep)
        {
            // The source is expected to be a geometric tolerance step, since its seven text fields
            // are read below.
            TestStepGeometricTolerance stepGTol = sourceTestStep as TestStepGeometricTolerance;

            // Text comes from the base type, while the seven fields that follow belong only to
            // this step type.
            Text = sourceTestStep.Text;

            // The strings are assigned directly. DimensionType and TestStepType are computed
            // getters with fixed results, so neither needs copying.
            Symbol     = stepGTol.Symbol;
            Tolerance1 = stepGTol.Tolerance1;
            Tolerance2 = stepGTol.Tolerance2;
            Datum1     = stepGTol.Datum1;
            Datum2     = stepGTol.Datum2;
            Datum3     = stepGTol.Datum3;
            // Notes is exported under the label Note, not Notes.
            Notes      = stepGTol.Notes;
        }
        #endregion

        //---------------------------
        // Copy
        //---------------------------
        #region Copy
        public override TestStepBase Copy()
        {
            // The text fields of a new step have no initializer, so they stay null until assigned
            // below.
            TestStepGeometricTolerance copyStep = new TestStepGeometricTolerance();

            // The base Copy overload runs before the seven fields are assigned, mirroring Update
            // but with this step as the source.
            Copy(copyStep);

            copyStep.Symbol     = Symbol;
            copyStep.Tolerance1 = Tolerance1;
            copyStep.Tolerance2 = Tolerance2;
            copyStep.Datum1     = Datum1;
            copyStep.Datum2     = Datum2;
            copyStep.Datum3     = Datum3;
            copyStep.Notes      = Notes;

            // Returned as TestStepBase to match the override, so callers must cast it to reach the
            // text fields.
            return(copyStep);
        }
        #endregion

        //---------------------------
        // ToString
        //---------------------------
        #region ToString
        public override string ToString()
        {
            // Number 7 with Name "Flatness A" gives "7 - Flatness A", while a null or empty Name
            // gives just "7".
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
