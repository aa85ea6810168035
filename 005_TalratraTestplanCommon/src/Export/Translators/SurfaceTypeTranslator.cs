/*
 * Exports the display name of a surface step's surface type, ignoring the parent value and the
 * other arguments; the native form is the same string.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class SurfaceTypeTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      // Requires a TestStepSurface, since any other step becomes null under the as-cast and the
      // property read throws.
      var surfaceTypeValue = (testStep as TestStepSurface).SurfaceType;
      var surfaceType = SurfaceTypeInfo.GetByType(surfaceTypeValue);
      return surfaceType.DisplayName;
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      return Translate(testStep, parentValue, childPropertyName, toleranceClass, typeInfo);
    }
  }
}
