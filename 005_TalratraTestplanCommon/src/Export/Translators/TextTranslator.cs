/*
 * Exports the text of a text test step, trimmed, and returns the same string for native output.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class TextTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      string value = "";
      var textStep = testStep as TestStepText;
      // Null, empty or whitespace-only text gives "", so the export cell is empty instead of null;
      // this still requires a TestStepText.
      if (!string.IsNullOrWhiteSpace(textStep.Text)) {
        value = textStep.Text.Trim();
      }
      return value;
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      return Translate(testStep, parentValue, childPropertyName, toleranceClass, typeInfo);
    }
  }
}
