/*
 * Exports the display name of a hole step's drill point type, ignoring the parent value and the
 * other arguments; the native form is the same string.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class DrillPointTypeTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      // Requires a TestStepHole, since any other step becomes null under the as-cast and the
      // property read throws.
      var drillPointTypeValue = (testStep as TestStepHole).DrillPointType;
      var drillPointType = DrillPointTypeInfo.GetByType(drillPointTypeValue);
      return drillPointType.DisplayName;
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      return Translate(testStep, parentValue, childPropertyName, toleranceClass, typeInfo);
    }
  }
}
