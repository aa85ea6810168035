/*
 * Exports the display name of a hole step's hole type, ignoring the parent value and the other
 * arguments; the native form is the same string.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class HoleTypeTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      // Requires a TestStepHole, since any other step becomes null under the as-cast and the
      // property read throws.
      var holeTypeValue = (testStep as TestStepHole).HoleType;
      var holeType = HoleTypeInfo.GetByType(holeTypeValue);
      return holeType.DisplayName;
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      return Translate(testStep, parentValue, childPropertyName, toleranceClass, typeInfo);
    }
  }
}
