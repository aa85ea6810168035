/*
 * Exports the display name of the deviation type of a nominal value given as the parent value; the
 * native form is the same string.
 */
using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class DeviationTypeTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      // parentValue must be a NominalValue with a Deviation, because the cast result is
      // dereferenced directly.
      var valueType = parentValue as NominalValue;
      var deviationType = DeviationTypeInfo.GetByType(valueType.Deviation.DeviationType);
      return deviationType.DisplayName;
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      return Translate(testStep, parentValue, childPropertyName, toleranceClass, typeInfo);
    }
  }
}
