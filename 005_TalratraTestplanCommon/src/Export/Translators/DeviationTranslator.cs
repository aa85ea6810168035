/*
 * Exports the deviation of a nominal value passed as the parent value, handing the work to
 * Deviation for both the formatted string and the native value. Both paths pass the same dimension
 * class, which comes from the test step unless the export type info names a property that
 * overrides it.
 */
using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  public class DeviationTranslator : TranslatorBase {
    public override string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      NominalValue value = parentValue as NominalValue;
      return Deviation.GetDeviationValue(testStep, value, childPropertyName, GetDimensionClass(testStep, typeInfo), toleranceClass);
    }

    public override object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo) {
      NominalValue value = parentValue as NominalValue;
      return Deviation.GetDeviationValueNative(testStep, value, childPropertyName, GetDimensionClass(testStep, typeInfo), toleranceClass);
    }

    private DimensionClassInfo GetDimensionClass(TestStepBase testStep, ExportTypeInfo typeInfo) {
      DimensionClassInfo dimensionClass = DimensionClassInfo.GetByType(testStep.DimensionClass);
      // The override property's GetValue is applied to the test step and the result is cast to
      // EnumDimensionClass, so that property must hold a dimension class value.
      if (typeInfo != null && typeInfo.OverwriteDimensionClassProperty != null) {
        dimensionClass = DimensionClassInfo.GetByType((EnumDimensionClass)typeInfo.OverwriteDimensionClassProperty.GetValue(testStep));
      }
      return dimensionClass;
    }
  }
}
