/*
 * Exports the X or Y coordinate of the test step's stamp position, chosen by the child property
 * name regardless of case.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class PositionTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {

      double value = 0;
      // Any other name leaves value at 0, so the text becomes "0.00"; a null name throws at
      // ToUpperInvariant.
      switch (childPropertyName.ToUpperInvariant()) {
        case "X":
          value = testStep.StampPosition.X;
          break;
        case "Y":
          value = testStep.StampPosition.Y;
          break;
      }

      // Always two decimals with group separators, so 12.5 becomes "12.50".
      return value.ToString("N2");
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      double? value = null;
      // Unlike the string path, an unknown name here gives null instead of 0.
      switch (childPropertyName.ToUpperInvariant()) {
        case "X":
          value = testStep.StampPosition.X;
          break;
        case "Y":
          value = testStep.StampPosition.Y;
          break;
      }
      return value;
    }
  }
}
