/*
 * Builds NCalc expressions from formulas whose parameters are written in braces, binds test values
 * to them and adds four custom text and number functions. CreateExpression first rewrites each
 * unquoted {name} token to NCalc's [name] form, using GetParametersFromFormula and
 * NormalizeFormula. It then registers each TestValue's NativeValue under its brace-stripped short
 * name and hooks Expression_EvaluateFunction. TestValue keeps one value in typed slots, and
 * NativeValue picks the slot that matches the export value's type.
 */
using NCalc;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Linq;
using Talratra.Testplan.Common.Calculations.Settings;

namespace Talratra.Testplan.Common.Calculations
{
	public class CalculationSolver
	{
		/// <summary>
		/// The formula and the value names must agree: an unquoted {x} in the formula becomes [x],
		/// and a value whose short name is {x} is added as x, so NCalc resolves [x] to that value.
		/// </summary>
		public static Expression CreateExpression(string formula, List<TestValue> values)
		{
			var retExpression = new Expression(NormalizeFormula(formula), EvaluateOptions.IgnoreCase);
			values.ForEach(v => retExpression.Parameters.Add(NormalizeParameter(v.ExportValue.CalculationShortName), v.NativeValue));
			retExpression.EvaluateFunction += Expression_EvaluateFunction;

			return retExpression;
		}

		/// <summary>
		/// Returns each {…} token, braces included, in formula order, except tokens written as
		/// '{…}', which are string literals; the lazy match stops at the first closing brace.
		/// Example: "{a} * 2 + len('{b}')" gives ["{a}"], and a token used twice is returned twice.
		/// </summary>
		public static List<string> GetParametersFromFormula(string formula)
		{
			var ret = new List<string>();
			var allParams = Regex.Matches(formula, "\\{(.*?)\\}");
			var stringParams = Regex.Matches(formula, "'\\{(.*?)\\}'");
			foreach (Match match in allParams)
			{
				if (stringParams.Cast<Match>().Count(m => m.Value == "'" + match.Value + "'") == 0)
					ret.Add(match.Value);
			}
			return ret;
		}

		/// <summary>
		/// Integer and Float are treated alike here: both accept either an int or a double result.
		/// Result types not listed in the switch return false.
		/// </summary>
		public static bool CheckResultType(EnumResultType resultType, object result)
		{
			var retVal = false;
			switch (resultType)
			{
				case EnumResultType.Text:
					retVal = result.GetType() == typeof(string);
					break;
				case EnumResultType.Integer:
				case EnumResultType.Float:
					retVal = result.GetType() == typeof(int) || result.GetType() == typeof(double);
					break;
			}
			return retVal;
		}

		/// <summary>
		/// Swaps braces for brackets on the tokens that GetParametersFromFormula returns, so that
		/// NCalc reads them as parameters; for example, "{a} + 1" becomes "[a] + 1". Quoted '{b}'
		/// tokens are not in that list.
		/// </summary>
		private static string NormalizeFormula(string formula)
		{
			var ret = formula;
			var pars = GetParametersFromFormula(formula);
			foreach (var par in pars)
			{
				ret = ret.Replace(par, par.Replace("{", "[").Replace("}", "]"));
			}
			return ret;
		}

		/// <summary>
		/// Strips the braces from a short name so that it matches the bare name NCalc looks up; for
		/// example, "{a}" becomes "a".
		/// </summary>
		private static string NormalizeParameter(string parameter)
		{
			return parameter.Replace("{", "").Replace("}", "");
		}

		/// <summary>
		/// Matches the function name in upper case, so convertToDouble and CONVERTTODOUBLE both
		/// match; any other name leaves args.Result unset here.
		/// </summary>
		private static void Expression_EvaluateFunction(string name, FunctionArgs args)
		{
			switch (name.ToUpperInvariant())
			{
				// A null or non-string argument counts as "0". A string that contains a dot is
				// parsed with the invariant culture, and any other string with the current
				// culture, so "3,5" gives 3.5 only where a comma is the decimal separator. A
				// failed parse yields 0, because TryParse sets number to 0.
				case "CONVERTTODOUBLE":
					var value = "0";
					var param = args.EvaluateParameters();
					if (param[0] != null && param[0].GetType() == typeof(string))
						value = (string)param[0];
					double number;
					if (value.Contains("."))
						double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, out number);
					else
						double.TryParse(value, NumberStyles.Float, CultureInfo.CurrentCulture, out number);
					args.Result = number;
					break;
				// Takes a text, an old string and a new string, and returns the text with every
				// occurrence of the old string replaced.
				case "REPLACE":
					var text = (string)args.EvaluateParameters()[0];
					var oldValue = (string)args.EvaluateParameters()[1];
					var newValue = (string)args.EvaluateParameters()[2];
					args.Result = text.Replace(oldValue, newValue);
					break;
				// Counts matches of digits, then the separator, then optional spaces and optional
				// digits; only the first character of the separator is escaped into the pattern.
				// Example: ("1.5 and 2.75 and 3", ".") matches "1.5" and "2.75" and gives 2, since
				// "3" has no separator.
				case "COUNTDOUBLES":
					var src = (string)args.EvaluateParameters()[0];
					var separator = (string)args.EvaluateParameters()[1];
					var regex = $@"\d+\{separator} *\d*";
					var ret = Regex.Matches(src, regex);
					args.Result = ret.Count;
					break;
				// Uses the same pattern as COUNTDOUBLES and takes the match at the given index,
				// counting from 1. Example: ("1.5 and 2.75", 2, ".") picks "2.75" and returns
				// 2.75, while an index above the match count returns 0. A dot separator is parsed
				// with the invariant culture and any other with the current culture; a match that
				// cannot be parsed also gives 0.
				case "GETDOUBLE":
					double nr = 0;
					var string1 = (string)args.EvaluateParameters()[0];
					var index = System.Convert.ToInt32(args.EvaluateParameters()[1]);
					var separator1 = (string)args.EvaluateParameters()[2];
					var ret1 = Regex.Matches(string1, $@"\d+\{separator1} *\d*");
					if (index - 1 < ret1.Count)
					{
						if (separator1 == ".")
							double.TryParse(ret1[index - 1].Value, NumberStyles.Float, CultureInfo.InvariantCulture, out nr);
						else
							double.TryParse(ret1[index - 1].Value, NumberStyles.Float, CultureInfo.CurrentCulture, out nr);
					}
					args.Result = nr;
					break;
			}
		}
	}

	/// <summary>
	/// Holds one test value in typed slots; callers fill the slot that matches the export value's
	/// type, and NativeValue reads it back for formula evaluation.
	/// </summary>
	public class TestValue
	{
		public TestValue(Talratra.Testplan.Common.Export.ExportValueBase exportValue)
		{
			ValueText = "";
			ExportValue = exportValue;
		}

		public string ValueText { get; set; }

		public Talratra.Testplan.Common.Export.ExportValueBase ExportValue { get; private set; }

		public double ValueDouble { get; set; }

		public int ValueInteger { get; set; }

		public bool ValueBoolean { get; set; }

		public IEnumTypeInfo ValueList { get; set; }

		/// <summary>
		/// For a property export value, the property type picks the slot, and a List value is
		/// passed as its Id string. Any other export value is read as a test step: the type comes
		/// from ValueProperty and is replaced by ChildProperty, then by NextChildProperty, when
		/// those are set, so the deepest set property wins. double and int (nullable or not),
		/// string and enum types map to slots; any other type gives null.
		/// </summary>
		public object NativeValue
		{
			get
			{
				object nativeValue = null;
				if (ExportValue.ValueType == Talratra.Testplan.Common.Export.EnumExportValueType.Property)
				{
					var propValue = ExportValue as Talratra.Testplan.Common.Export.ExportValueProperty;
					switch (propValue.PropertyDefinition.PropertyType)
					{
						case CustomProperties.EnumPropertyType.Text:
							nativeValue = ValueText;
							break;
						case CustomProperties.EnumPropertyType.Integer:
							nativeValue = ValueInteger;
							break;
						case CustomProperties.EnumPropertyType.Float:
							nativeValue = ValueDouble;
							break;
						case CustomProperties.EnumPropertyType.List:
							nativeValue = ValueList.Id.ToString(); ;
							break;
						case CustomProperties.EnumPropertyType.Check:
							nativeValue = ValueBoolean;
							break;
					}
				}
				else
				{
					var steValue = ExportValue as Talratra.Testplan.Common.Export.ExportValueTestStep;
					var valueType = steValue.ValueProperty.PropertyType;
					if (steValue.ChildProperty != null)
						valueType = steValue.ChildProperty.PropertyType;
					if (steValue.NextChildProperty != null)
						valueType = steValue.NextChildProperty.PropertyType;
					if (valueType == typeof(double) || valueType == typeof(double?))
						nativeValue = ValueDouble;
					if (valueType == typeof(int) || valueType == typeof(int?))
						nativeValue = ValueInteger;
					if (valueType == typeof(string))
						nativeValue = ValueText;
					if (valueType.IsEnum)
						nativeValue = ValueList.Id.ToString();
				}

				return nativeValue;
			}
		}
	}
}
