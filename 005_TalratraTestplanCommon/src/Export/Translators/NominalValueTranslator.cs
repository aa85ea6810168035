/*
 * Exports a nominal value's number, either as text rounded to the value's own precision or as the
 * unformatted value for native output.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class NominalValueTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      var nominalValue = parentValue as NominalValue;
      var value = nominalValue.Value.Value;
      // The N format uses the current culture and adds group separators; with Precision 2 and an
      // English culture, 1234.5 becomes "1,234.50".
      return value.ToString($"N{nominalValue.Precision}");
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      return (parentValue as NominalValue).Value;
    }
  }
}
