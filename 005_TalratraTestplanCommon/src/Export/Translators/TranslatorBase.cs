using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.Common.Export.Translators {
  /// <summary>
  /// Base for all column translators. Each export column turns a step value into display text
  /// through Translate and into a raw cell value through TranslateNative. Translators that have no
  /// numeric form return the same string from both.
  /// </summary>
  public abstract class TranslatorBase {
    protected TranslatorBase() {
    }

    /// <summary>
    /// Translates the given element to a presentable string.
    /// </summary>
    /// <param name="testStep">The test step instance.</param>
    /// <param name="parentValue">The value of the parent object.</param>
    /// <param name="childPropertyName">The name of the child property to export.</param>
    /// <param name="toleranceClass">The tolerance class of the test step.</param>
    /// <param name="typeInfo">The export type information.</param>
    /// <returns>as string.</returns>
    public abstract string Translate(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo);

    /// <summary>
    /// Translates to the native type.
    /// </summary>
    /// <param name="testStep">The test step instance.</param>
    /// <param name="parentValue">The value of the parent object.</param>
    /// <param name="childPropertyName">The name of the child property to export.</param>
    /// <param name="toleranceClass">The tolerance class of the test step.</param>
    /// <param name="typeInfo">The export type information.</param>
    /// <returns>the given element in its native type.</returns>
    public abstract object TranslateNative(TestStepBase testStep, object parentValue, string childPropertyName, ClassDefinition toleranceClass, ExportTypeInfo typeInfo);
  }
}
