/*
 * Represents a numeric value test step: a nominal double, a display precision defaulting to 3 and
 * a free unit string, all exported under the "Value" key. The nominal value is exported with the
 * label "Value" through a SimpleValueTranslator rather than under its own property name. Update
 * copies Text and the three value fields from another value step, Copy clones them into a fresh
 * step, and ToString labels the step by Number and Name.
 */
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.Export.Translators;
using Talratra.Testplan.Common.Properties;
using System;

namespace Talratra.Testplan.Common.TestStep
{
    [ExportType("Value", "ExportType_Value", "")]
    public class TestStepValue : TestStepBase
    {
        /// <summary>
        /// Gets the step type.
        /// </summary>
        [ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", nameof(Resources.ExportValue_TestStepType), "{tt}", nameof(TestStepType), typeof(TestStepTypeTranslator))]
        public override EnumTestStepType TestStepType
        {
            get { return EnumTestStepType.Value; }
        }

        /// <summary>
        /// Gets or sets the nominal value.
        /// </summary>
        [ExportValue("{1A30E062-A023-4628-8DB3-F8F87485BCC9}", "Value", nameof(Resources.ExportValue_Value_NominalValue), "{v}", "Value", typeof(SimpleValueTranslator))]
        public double NominalValue { get; set; }

        /// <summary>
        /// Gets or sets the precision.
        /// </summary>
        [ExportValue("{668907A2-5B0C-48A5-BD14-610E60A9BD5A}", "Value", nameof(Resources.ExportValue_Value_Precision), "{p}", nameof(Precision))]
        public int Precision { get; set; } = 3;

        /// <summary>
        /// Gets or sets the unit.
        /// </summary>
        [ExportValue("{FD5E6891-D7C2-4458-B683-7E474DABAFE1}", "Value", nameof(Resources.ExportValue_Value_Unit), "{u}", nameof(Unit))]
        public string Unit { get; set; }

        /// <summary>
        /// A getter-only constant Other, so it is neither copied nor updated.
        /// </summary>
        [ExportValue("{EFAF0BB5-4DBF-45A9-B571-1EEBE65856CF}", "Value", nameof(Resources.ExportValue_Value_DimensionType), "{dt}", nameof(DimensionType), typeof(DimensionTypeTranslator))]
        public EnumDimensionType DimensionType { get { return EnumDimensionType.Other; } }

        #region TestStepBase overrides

        /// <summary>
        /// Updates the specified source test step.
        /// </summary>
        /// <param name="sourceTestStep">The source test step.</param>
        public override void Update(TestStepBase sourceTestStep)
        {
            // Only a TestStepValue source works here; otherwise the as-cast gives null, and
            // reading source.NominalValue throws after Text has been assigned.
            var source = sourceTestStep as TestStepValue;

            this.Text = sourceTestStep.Text;
            this.NominalValue = source.NominalValue;
            this.Precision = source.Precision;
            this.Unit = source.Unit;
        }

        /// <summary>
        /// Copies this instance.
        /// </summary>
        /// <returns></returns>
        public override TestStepBase Copy()
        {
            var item = new TestStepValue();
            // The base Copy overload fills the new item's shared state before the value fields are
            // assigned.
            Copy(item);
            item.NominalValue = this.NominalValue;
            item.Precision = this.Precision;
            item.Unit = this.Unit;
            return item;
        }

        /// <summary>
        /// Convert to string.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            var text = this.Number.ToString();

            // Number 7 and Name "Length" give "7 - Length"; without a Name the label is just "7".
            if (!string.IsNullOrEmpty(this.Name))
            {
                text += " - " + this.Name;
            }
            return text;
        }
        #endregion
    }
}
