/*
 * Holds how a nominal value is toleranced and works out its lower and upper deviation.
 * GetDeviationValueNative and GetDeviationValue are the entry points: both return early for MIN,
 * MAX, or an untoleranced value with no tolerance class. Otherwise they call GetToleranceSet to
 * pick a set from the class, then GetLowerDeviation or GetUpperDeviation to compute the number.
 * Types Value and ISO take the deviation from the nominal value itself. Type None falls back to
 * the chosen set's table or precision rows, converting units between the value, any reference
 * value and the set.
 */
using System;
using System.Linq;
using Talratra.Standards;
using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.CommonTolerances.Settings;
using Talratra.Testplan.Common.CustomProperties;
using Talratra.Units;

namespace Talratra.Testplan.Common.TestStep
{
    public class Deviation
    {
        /// <summary>
        /// Fit code passed to Calculator.GetTolerance when DeviationType is ISO.
        /// </summary>
        public string ISODeviation { get; set; } = "";

        /// <summary>
        /// Decimal places used when formatting the deviation, unless a precision-based set decides
        /// them instead.
        /// </summary>
        public int Precision { get; set; } = 3;

        public EnumDeviationType DeviationType { get; set; }

        public double? LowerDeviation { get; set; }

        public double? UpperDeviation { get; set; }

        /// <summary>
        /// When above zero, replaces the nominal value as the key for table-based lookups.
        /// </summary>
        public double? ReferenceValue { get; set; }

        /// <summary>
        /// Unit of ReferenceValue; only an inch unit is converted, to millimetres, before the table
        /// lookup.
        /// </summary>
        public Unit ReferenceUnit { get; set; }

        /// <summary>
        /// Two deviations are equal when all seven properties match; the nullable doubles compare
        /// equal when both are null, and ReferenceUnit is compared with ==.
        /// </summary>
        public override bool Equals(object obj)
        {
            var item = obj as Deviation;
            if (item == null)
            {
                return false;
            }

            var eq = true;
            eq = eq && DeviationType == item.DeviationType;
            eq = eq && LowerDeviation.Equals(item.LowerDeviation);
            eq = eq && UpperDeviation.Equals(item.UpperDeviation);
            eq = eq && string.Equals(ISODeviation, item.ISODeviation);
            eq = eq && Precision.Equals(item.Precision);
            eq = eq && ReferenceValue.Equals(item.ReferenceValue);
            eq = eq && ReferenceUnit == item.ReferenceUnit;

            return eq;
        }

        /// <summary>
        /// Copies all seven properties onto target, which must not be null.
        /// </summary>
        public void CopyTo(Deviation target)
        {
            target.DeviationType = DeviationType;
            target.LowerDeviation = LowerDeviation;
            target.UpperDeviation = UpperDeviation;
            target.ISODeviation = ISODeviation;
            target.Precision = Precision;
            target.ReferenceUnit = ReferenceUnit;
            target.ReferenceValue = ReferenceValue;
        }

        /// <summary>
        /// Returns the lower or upper deviation as a number in the nominal value's unit, or null
        /// when there is none. tolerance is matched case-insensitively against LOWERDEVIATION and
        /// UPPERDEVIATION; any other name also gives null. tolerance must not be null.
        /// </summary>
        public static double? GetDeviationValueNative(TestStepBase testStep, NominalValue value, string tolerance, DimensionClassInfo dimensionClass, ClassDefinition toleranceClass)
        {
            double? deviation_native = null;

            // No explicit deviation and no class to look one up in means there is nothing to
            // report.
            if (value.Deviation.DeviationType == EnumDeviationType.None && toleranceClass == null)
            {
                return deviation_native;
            }

            // MIN and MAX values return null here without consulting the tolerance class.
            if (value.Deviation.DeviationType == EnumDeviationType.MIN)
            {
                return deviation_native;
            }

            if (value.Deviation.DeviationType == EnumDeviationType.MAX)
            {
                return deviation_native;
            }

            // May be null, for example when toleranceClass is null with an explicit deviation
            // type; the helpers then use the value's own deviation.
            var toleranceSet = GetToleranceSet(testStep, value, dimensionClass, toleranceClass);

            switch (tolerance.ToUpperInvariant())
            {
                case "LOWERDEVIATION":
                    deviation_native = GetLowerDeviation(value, toleranceSet);
                    break;

                case "UPPERDEVIATION":
                    deviation_native = GetUpperDeviation(value, toleranceSet);
                    break;
            }

            return deviation_native;
        }

        /// <summary>
        /// Same selection as GetDeviationValueNative but returns text. The early exits give an
        /// empty string, while an unrecognised tolerance name gives 0 formatted with the chosen
        /// precision, e.g. "0.000" at precision 3.
        /// </summary>
        public static string GetDeviationValue(TestStepBase testStep, NominalValue value, string tolerance, DimensionClassInfo dimensionClass, ClassDefinition toleranceClass)
        {
            var deviation_string = "";

            if (value.Deviation.DeviationType == EnumDeviationType.None && toleranceClass == null)
            {
                return deviation_string;
            }

            if (value.Deviation.DeviationType == EnumDeviationType.MIN)
            {
                return deviation_string;
            }

            if (value.Deviation.DeviationType == EnumDeviationType.MAX)
            {
                return deviation_string;
            }

            var toleranceSet = GetToleranceSet(testStep, value, dimensionClass, toleranceClass);

            var deviation = 0.0;
            switch (tolerance.ToUpperInvariant())
            {
                case "LOWERDEVIATION":
                    deviation = GetLowerDeviation(value, toleranceSet);
                    break;

                case "UPPERDEVIATION":
                    deviation = GetUpperDeviation(value, toleranceSet);
                    break;
            }

            // When the deviation comes from a precision-based set it follows the nominal value's
            // decimal places, so 0.05 at precision 1 shows as "0.1". For other cases it uses the
            // deviation's own precision.
            if (value.Deviation.DeviationType == EnumDeviationType.None && toleranceSet != null && toleranceSet.DefinitionType.Type == EnumSetDefinitionType.PrecisionBased)
            {
                deviation_string = deviation.ToString("N" + value.Precision);
            }
            else
            {
                deviation_string = deviation.ToString("N" + value.Deviation.Precision);
            }

            return deviation_string;
        }

        /// <summary>
        /// Picks the set from toleranceClass that applies to this value, or returns null.
        /// dimensionClass must not be null when toleranceClass is set.
        /// </summary>
        private static SetDefinition GetToleranceSet(TestStepBase testStep, NominalValue value, DimensionClassInfo dimensionClass, ClassDefinition toleranceClass)
        {
            if (toleranceClass == null)
            {
                return null;
            }

            SetDefinition toleranceSet = null;
            // A set is a candidate in three cases: it matches the dimension class and ignores
            // dimension type; it matches both the class and the value's type; or its class is
            // Undefined and only the type matches.
            var sets = toleranceClass.Sets.Where(s => (s.DimensionTypeActive == false && s.DimensionClass.Type == dimensionClass.Type)
                                                      || (s.DimensionTypeActive && s.DimensionClass.Type == dimensionClass.Type && s.DimensionType == value.ValueType)
                                                      || (s.DimensionTypeActive && s.DimensionClass.Type == EnumDimensionClass.Undefined && s.DimensionType == value.ValueType)).ToList();

            // A set without filters wins outright, even over filtered sets earlier in the list;
            // the first such set is returned.
            if (sets.Any(s => !s.FilterDefinitions.Any()))
            {
                return sets.FirstOrDefault(s => !s.FilterDefinitions.Any());
            }

            // With only filtered sets, they are tried in order and the first whose filters all
            // match is returned; an empty candidate list returns null.
            foreach (var set in sets)
            {
                PropertyValueGroupInfo group = null;
                // Finds the first property group whose reflected property on the test step yields
                // a NominalValue for which value != returns false, so filters read the custom
                // properties stored for that group.
                foreach (var s in PropertyValueGroupInfo.GetByType(testStep.TestStepType))
                {
                    if (!(s.Property.GetValue(testStep, null) is NominalValue nominalValue) || nominalValue != value) continue;

                    group = s;
                    break;
                }

                // If the value belongs to no group, no filter can be read, so the whole lookup
                // returns null rather than trying later sets.
                if (group == null)
                {
                    return null;
                }

                var hit = true;
                foreach (var filter in set.FilterDefinitions)
                {
                    // Each filter needs a property value in the same group with the same
                    // definition; a missing one fails the set.
                    var property = testStep.PropertyValues.FirstOrDefault(p => p.GroupId == group.Id && p.Definition.Id == filter.PropertyDefinition.Id);

                    if (property == null)
                    {
                        hit = false;
                        break;
                    }

                    // Text compares ordinally ignoring case, list entries by Id, the others by ==;
                    // a property type not listed here leaves the match unchanged.
                    switch (property.Definition.PropertyType)
                    {
                        case EnumPropertyType.Text:
                            hit = hit && string.Equals(property.ValueText, filter.ValueText, StringComparison.OrdinalIgnoreCase);
                            break;

                        case EnumPropertyType.Integer:
                            hit = hit && property.ValueInteger == filter.ValueInteger;
                            break;

                        case EnumPropertyType.Float:
                            hit = hit && property.ValueDouble == filter.ValueDouble;
                            break;

                        case EnumPropertyType.List:
                            hit = hit && property.ValueList.Id == filter.ValueList.Id;
                            break;

                        case EnumPropertyType.Check:
                            hit = hit && property.ValueBoolean == filter.ValueBoolean;
                            break;
                    }
                }

                if (hit)
                {
                    toleranceSet = set;
                    break;
                }
            }

            return toleranceSet;
        }

        /// <summary>
        /// Computes the lower deviation in the value's unit; MIN, MAX, and type None without a set
        /// give 0.
        /// </summary>
        private static double GetLowerDeviation(NominalValue value, SetDefinition toleranceSet)
        {
            var deviation = 0.0;
            switch (value.Deviation.DeviationType)
            {
                case EnumDeviationType.None:
                    if (toleranceSet == null)
                    {
                        break;
                    }

                    switch (toleranceSet.DefinitionType.Type)
                    {
                        case EnumSetDefinitionType.TableBased:
                            // Table rows are keyed by the nominal size, or by ReferenceValue when
                            // it is positive; an inch reference is first turned into millimetres.
                            var nominalValue = value.Value ?? 0.0;
                            var nominalUnit = value.Unit;
                            if (value.Deviation.ReferenceValue != null && value.Deviation.ReferenceValue > 0)
                            {
                                nominalValue = value.Deviation.ReferenceValue.Value;
                                if (value.Deviation.ReferenceUnit != null && value.Deviation.ReferenceUnit.Identifier == "in")
                                {
                                    nominalValue = Unit.Convert(nominalValue, value.Deviation.ReferenceUnit, UnitHandler.Instance.GetUnitByIdentifier("mm"));
                                    nominalUnit = UnitHandler.Instance.GetUnitByIdentifier("mm");
                                }
                            }

                            // Angle sets skip unit conversion. For other sets the size is moved
                            // into the set's unit only when the unit class matches, e.g. 25.4 mm
                            // against a set in inches looks up 1 in.
                            if (toleranceSet.DimensionClass.Type != EnumDimensionClass.Angle)
                            {
                                if (toleranceSet.Unit != nominalUnit && toleranceSet.Unit.UnitClass == nominalUnit.UnitClass)
                                {
                                    nominalValue = Unit.Convert(nominalValue, nominalUnit, toleranceSet.Unit);
                                }
                            }

                            // Bounds are inclusive, so a size on a shared boundary uses the
                            // earlier row; no matching row leaves 0.
                            var row = toleranceSet.TableRows.FirstOrDefault(r => r.MinValue <= nominalValue && r.MaxValue >= nominalValue);
                            if (row != null)
                            {
                                deviation = row.LowerDeviation;
                            }

                            break;

                        case EnumSetDefinitionType.PrecisionBased:
                            // Precision rows hold one symmetric value keyed by the nominal's
                            // decimal places; the lower side is its negation, e.g. 0.05 becomes
                            // -0.05.
                            var precisionRow = toleranceSet.PrecisionRows.FirstOrDefault(r => r.Precision == value.Precision);
                            if (precisionRow != null)
                            {
                                deviation = precisionRow.Deviation * -1;
                            }

                            break;
                    }

                    // The deviation found in the set's unit is converted back to the value's unit,
                    // again not for angles and only within one unit class.
                    if (toleranceSet.DimensionClass.Type != EnumDimensionClass.Angle)
                    {
                        if (toleranceSet.Unit != value.Unit && toleranceSet.Unit.UnitClass == value.Unit.UnitClass)
                        {
                            deviation = Unit.Convert(deviation, toleranceSet.Unit, value.Unit);
                        }
                    }

                    break;

                case EnumDeviationType.Value:
                    deviation = value.Deviation.LowerDeviation ?? 0.0;
                    break;

                case EnumDeviationType.ISO:
                    // Calculator.GetTolerance gets the nominal (0 when null) and the fit code; any
                    // result that is not an ISOFitTolerance leaves 0.
                    if (Calculator.GetTolerance(value.Value ?? 0.0, value.Deviation.ISODeviation) is ISOFitTolerance tol)
                    {
                        deviation = tol.LowerTolerance;
                    }

                    break;
            }

            return deviation;
        }

        /// <summary>
        /// Mirrors GetLowerDeviation step for step, taking the upper table value, the precision
        /// row's deviation unchanged, the stored UpperDeviation or the fit's UpperTolerance.
        /// </summary>
        private static double GetUpperDeviation(NominalValue value, SetDefinition toleranceSet)
        {
            var deviation = 0.0;
            switch (value.Deviation.DeviationType)
            {
                case EnumDeviationType.None:
                    if (toleranceSet == null)
                    {
                        break;
                    }

                    switch (toleranceSet.DefinitionType.Type)
                    {
                        case EnumSetDefinitionType.TableBased:
                            var nominalValue = value.Value ?? 0.0;
                            var nominalUnit = value.Unit;
                            if (value.Deviation.ReferenceValue != null && value.Deviation.ReferenceValue > 0)
                            {
                                nominalValue = value.Deviation.ReferenceValue.Value;
                                if (value.Deviation.ReferenceUnit != null && value.Deviation.ReferenceUnit.Identifier == "in")
                                {
                                    nominalValue = Unit.Convert(nominalValue, value.Deviation.ReferenceUnit, UnitHandler.Instance.GetUnitByIdentifier("mm"));
                                    nominalUnit = UnitHandler.Instance.GetUnitByIdentifier("mm");
                                }
                            }

                            if (toleranceSet.DimensionClass.Type != EnumDimensionClass.Angle)
                            {
                                if (toleranceSet.Unit != nominalUnit && toleranceSet.Unit.UnitClass == nominalUnit.UnitClass)
                                {
                                    nominalValue = Unit.Convert(nominalValue, nominalUnit, toleranceSet.Unit);
                                }
                            }

                            var row = toleranceSet.TableRows.FirstOrDefault(r => r.MinValue <= nominalValue && r.MaxValue >= nominalValue);
                            if (row != null)
                            {
                                deviation = row.UpperDeviation;
                            }

                            break;

                        case EnumSetDefinitionType.PrecisionBased:
                            var precisionRow = toleranceSet.PrecisionRows.FirstOrDefault(r => r.Precision == value.Precision);
                            if (precisionRow != null)
                            {
                                // Positive side of the symmetric precision deviation, e.g. 0.05
                                // stays 0.05.
                                deviation = precisionRow.Deviation;
                            }

                            break;
                    }

                    if (toleranceSet.DimensionClass.Type != EnumDimensionClass.Angle)
                    {
                        if (toleranceSet.Unit != value.Unit && toleranceSet.Unit.UnitClass == value.Unit.UnitClass)
                        {
                            deviation = Unit.Convert(deviation, toleranceSet.Unit, value.Unit);
                        }
                    }

                    break;

                case EnumDeviationType.Value:
                    deviation = value.Deviation.UpperDeviation ?? 0.0;
                    break;

                case EnumDeviationType.ISO:
                    if (Calculator.GetTolerance(value.Value ?? 0.0, value.Deviation.ISODeviation) is ISOFitTolerance tol)
                    {
                        deviation = tol.UpperTolerance;
                    }

                    break;
            }

            return deviation;
        }
    }
}
