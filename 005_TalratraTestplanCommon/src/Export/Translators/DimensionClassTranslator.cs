/*
 * Turns an EnumDimensionClass passed as the parent value into its display name, and returns that
 * name for both the string and the native export.
 */
using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class DimensionClassTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      // parentValue must hold an EnumDimensionClass value, because a null parent value makes the
      // unboxing cast throw.
      var dimensionClass = DimensionClassInfo.GetByType((EnumDimensionClass)parentValue);
      return dimensionClass.DisplayName;
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      return Translate(testStep, parentValue, childPropertyName, toleranceClass, typeInfo);
    }
  }
}
