/*
 * Turns an EnumTestStepType given as the parent value into its display name, and returns that name
 * for both the string and the native export.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class TestStepTypeTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      // parentValue must hold an EnumTestStepType value, because a null parent value makes the
      // unboxing cast throw.
      var stepTypeValue = (EnumTestStepType)parentValue;
      var stepType = TestStepTypeInfo.GetByType(stepTypeValue);
      return stepType.DisplayName;
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      return Translate(testStep, parentValue, childPropertyName, toleranceClass, typeInfo);
    }
  }
}
