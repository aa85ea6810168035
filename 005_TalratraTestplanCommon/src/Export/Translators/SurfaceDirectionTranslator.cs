/*
 * Exports the display name of a surface step's direction, ignoring the parent value and the other
 * arguments; the native form is the same string.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class SurfaceDirectionTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      // Requires a TestStepSurface, since any other step becomes null under the as-cast and the
      // property read throws.
      var directionValue = (testStep as TestStepSurface).Direction;
      var direction = SurfaceDirectionInfo.GetByType(directionValue);
      return direction.DisplayName;
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      return Translate(testStep, parentValue, childPropertyName, toleranceClass, typeInfo);
    }
  }
}
