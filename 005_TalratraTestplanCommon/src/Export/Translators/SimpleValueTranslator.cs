/*
 * Exports the nominal value of a value test step and ignores the parent value, returning either
 * text in the step's precision or a nullable double for native output.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class SimpleValueTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      // Requires a TestStepValue, because the as-cast result is used without a check.
      var simpleValue = (testStep as TestStepValue);
      double value = simpleValue.NominalValue;
      return value.ToString($"N{simpleValue.Precision}");
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {

      var simpleValue = (testStep as TestStepValue);
      return (double?)simpleValue.NominalValue;
    }
  }
}
