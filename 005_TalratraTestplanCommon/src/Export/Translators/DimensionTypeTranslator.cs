/*
 * Exports the short-cut of a dimension type, for both the string and the native value, taken
 * either directly from the parent value or from a named property of it.
 */
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class DimensionTypeTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {

      EnumDimensionType dimensionType;
      // A non-empty name is looked up on the parent's runtime type; if no such property exists,
      // GetProperty returns null and the GetValue call throws.
      if (!string.IsNullOrEmpty(childPropertyName)) {
        dimensionType = (EnumDimensionType)parentValue.GetType().GetProperty(childPropertyName).GetValue(parentValue);
      }
      else {
        dimensionType = (EnumDimensionType)parentValue;
      }      
      var type = DimensionTypeInfo.GetByType(dimensionType);
      return type.ShortCut;
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      return Translate(testStep, parentValue, childPropertyName, toleranceClass, typeInfo);
    }
  }
}
