/*
 * Describes a simple hole test step whose own data is a string Value, tagged with the "HoleSimple"
 * export key so export code can find its properties. Update copies Text and Value from another
 * step of this type, Copy builds a new step from this one, and ToString builds the label from the
 * base Number and Name.
 */
using System;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.Export.Translators;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.TestStep
{
    [ExportType("HoleSimple", "ExportType_HoleSimple", "")]
    public class TestStepHoleSimple : TestStepBase
    {
        /// <summary>
        /// Gets the step type.
        /// </summary>
        [ExportValue("{E3B83996-B5A9-447E-AB17-E1C0AD19E32B}", "", nameof(Properties.Resources.ExportValue_TestStepType), "{tt}", nameof(TestStepType), typeof(TestStepTypeTranslator))]
        public override EnumTestStepType TestStepType
        {
            get { return EnumTestStepType.HoleSimple; }
        }

        /// <summary>
        /// Gets or sets the value.
        /// </summary>
        [ExportValue("{7E59381F-2655-4A91-B124-34BB0A0BD376}", "HoleSimple", nameof(Properties.Resources.ExportValue_HoleSimple_Value), "{v}", nameof(Value))]
        public string Value { get; set; }

        [ExportValue("{79BCC9E9-5CC0-4D6D-BF35-B0D6F68951F5}", "HoleSimple", nameof(Properties.Resources.ExportValue_HoleSimple_DimensionType), "{dt}", nameof(DimensionType), typeof(DimensionTypeTranslator))]
        public EnumDimensionType DimensionType
        {
            // A getter-only constant, so every HoleSimple step exports the dimension type Other
            // and nothing can change it.
            get { return EnumDimensionType.Other; }
        }

        #region TestStepBase overrides
        /// <summary>
        /// Updates the specified source test step.
        /// </summary>
        /// <param name="sourceTestStep">The source test step.</param>
        public override void Update(TestStepBase sourceTestStep)
        {
            // The as-cast gives null when the source is another step type, and reading
            // source.Value then throws, so callers must pass a TestStepHoleSimple.
            var source = sourceTestStep as TestStepHoleSimple;

            Text = sourceTestStep.Text;
            Value = source.Value;
        }

        /// <summary>
        /// Copies this instance.
        /// </summary>
        /// <returns></returns>
        public override TestStepBase Copy()
        {
            var item = new TestStepHoleSimple();
            // The base Copy overload handles the shared step state first; Value is set afterwards,
            // so it is the final value on the new item.
            Copy(item);
            item.Value = this.Value;
            return item;
        }

        /// <summary>
        /// Convert to string.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            var text = this.Number.ToString();

            if (!string.IsNullOrEmpty(this.Name))
            {
                // For Number 4 and Name "Bore" the label is "4 - Bore"; a null or empty Name
                // leaves just "4".
                text += " - " + this.Name;
            }
            return text;
        }
        #endregion
    }
}
