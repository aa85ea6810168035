/*
 * Defines a free-text test step whose content is its own Text property, exported under the "Text"
 * key through a TextTranslator, with a constant Other dimension type. Update and Copy move only
 * that Text value, and ToString labels the step by Number and Name.
 */
using System;
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.Export.Translators;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.TestStep
{
    [ExportType("Text", "ExportType_Text", "")]
    public class TestStepText : TestStepBase
    {
        /// <summary>
        /// Gets the step type.
        /// </summary>
        [ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", nameof(Resources.ExportValue_TestStepType), "{tt}", nameof(TestStepType), typeof(TestStepTypeTranslator))]
        public override EnumTestStepType TestStepType
        {
            get { return EnumTestStepType.Text; }
        }

        /// <summary>
        /// Gets or sets the text.
        /// </summary>
        [ExportValue("{B59C5114-7314-4372-8763-88B16623B716}", "Text", nameof(Resources.ExportValue_Text_Text), "{v}", nameof(Text), typeof(TextTranslator))]
        public string Text { get; set; } = "";

        /// <summary>
        /// Starts as Other and has a private setter; nothing in this class assigns it afterwards.
        /// </summary>
        [ExportValue("{AC772DF4-74D5-4F0D-908D-B5D39C425FFE}", "Text", nameof(Resources.ExportValue_Text_DimensionType), "{dt}", nameof(DimensionType), typeof(DimensionTypeTranslator))]
        public EnumDimensionType DimensionType { get; private set; } = EnumDimensionType.Other;

        #region TestStepBase overrides

        /// <summary>
        /// Updates the specified source test step.
        /// </summary>
        /// <param name="sourceTestStep">The source test step.</param>
        public override void Update(TestStepBase sourceTestStep)
        {
            // The as-cast requires a TestStepText source; any other type yields null and reading
            // source.Text throws. Text is read through the TestStepText-typed reference, so the
            // property declared in this class is the one copied, and nothing else on the step
            // changes.
            var source = sourceTestStep as TestStepText;
            this.Text = source.Text;
        }

        /// <summary>
        /// Copies this instance.
        /// </summary>
        /// <returns></returns>
        public override TestStepBase Copy()
        {
            var item = new TestStepText();
            // The base Copy overload fills the shared state before Text is assigned, so Text comes
            // from this instance.
            Copy(item);
            item.Text = this.Text;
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
                text += " - " + this.Name;
            }
            return text;
        }
        #endregion
    }
}
