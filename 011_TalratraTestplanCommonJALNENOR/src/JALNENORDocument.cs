using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace Talratra.Testplan.Common.JALNENOR
{
    /// <summary>
    /// A JALNENOR file: the document fields and its characteristics. Save writes one line per field that
    /// holds a value, "Kxxxx value" for the document and "Kxxxx/n value" for characteristic n, after the
    /// number of characteristics (K0100).
    /// </summary>
    public class JALNENORDocument
    {
        /// <summary>Part number</summary>
        public string K1001 { get; set; }
        /// <summary>Part description</summary>
        public string K1002 { get; set; }
        /// <summary>Part short description</summary>
        public string K1003 { get; set; }
        /// <summary>Part number (short)</summary>
        public string K1007 { get; set; }
        /// <summary>Material number</summary>
        public string K1031 { get; set; }
        /// <summary>Material description</summary>
        public string K1032 { get; set; }
        /// <summary>Material short description</summary>
        public string K1033 { get; set; }
        /// <summary>Drawing number</summary>
        public string K1041 { get; set; }
        /// <summary>Drawing amendment</summary>
        public string K1042 { get; set; }
        /// <summary>Drawing index</summary>
        public string K1043 { get; set; }
        /// <summary>Drawing name</summary>
        public string K1046 { get; set; }

        public List<JALNENORCharacteristic> Characteristics { get; } = new List<JALNENORCharacteristic>();

        /// <summary>
        /// Checks the fields and writes the file unless the check finds an error (ValidationFailed, nothing
        /// written); warnings give SuccessWithWarning. Any exception gives UnexpectedFailure.
        /// </summary>
        public SaveResult Save(string fileName)
        {
            SaveResult result = new SaveResult();
            try
            {
                Validate(result.ValidationResults);
                if (result.ValidationResults.Any(r => r.ErrorType == EnumValidationErrorType.Error))
                {
                    result.ResultType = EnumSaveResultType.ValidationFailed;
                    return result;
                }

                List<string> lines = new List<string> { "K0100 " + Characteristics.Count };
                AddLines(lines, ValueInfo.DocumentValues, this, "");
                for (int i = 0; i < Characteristics.Count; i++)
                {
                    AddLines(lines, ValueInfo.CharacteristicValues, Characteristics[i], "/" + (i + 1));
                }
                File.WriteAllLines(fileName, lines);

                result.ResultType = result.ValidationResults.Count > 0 ? EnumSaveResultType.SuccessWithWarning : EnumSaveResultType.Success;
            }
            catch (Exception ex)
            {
                result.ResultType = EnumSaveResultType.UnexpectedFailure;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Errors: a characteristic without number, or whose lower limit lies above its upper limit.
        /// Warnings: no part number; a characteristic without description or with neither nominal value nor limits.
        /// </summary>
        private void Validate(List<ValidationResult> results)
        {
            if (string.IsNullOrWhiteSpace(K1001))
            {
                results.Add(Missing(EnumValidationErrorType.Warning, "Document", "K1001"));
            }
            for (int i = 0; i < Characteristics.Count; i++)
            {
                JALNENORCharacteristic c = Characteristics[i];
                string name = "Characteristic " + (i + 1) + (string.IsNullOrWhiteSpace(c.K2001) ? "" : " (" + c.K2001 + ")");
                if (string.IsNullOrWhiteSpace(c.K2001))
                {
                    results.Add(Missing(EnumValidationErrorType.Error, name, "K2001"));
                }
                if (string.IsNullOrWhiteSpace(c.K2002))
                {
                    results.Add(Missing(EnumValidationErrorType.Warning, name, "K2002"));
                }
                if (c.K2110 > c.K2111)
                {
                    results.Add(new ValidationResult(EnumValidationErrorType.Error, name + ": the lower specification limit (K2110) lies above the upper one (K2111)."));
                }
                if (c.K2101 == null && c.K2110 == null && c.K2111 == null)
                {
                    results.Add(new ValidationResult(EnumValidationErrorType.Warning, name + ": no nominal value (K2101) and no specification limits (K2110, K2111)."));
                }
            }
        }

        private static ValidationResult Missing(EnumValidationErrorType errorType, string name, string key) =>
            new ValidationResult(errorType, name + ": " + ValueInfo.DocumentValues.Concat(ValueInfo.CharacteristicValues).First(v => v.Key == key).Description + " (" + key + ") is missing.");

        private static void AddLines(List<string> lines, List<ValueInfo> values, object item, string suffix)
        {
            foreach (ValueInfo value in values)
            {
                object data = value.Property.GetValue(item, null);
                string text = data is JALNENORPredefinedValue predefined ? predefined.Id.ToString(CultureInfo.InvariantCulture)
                    : Convert.ToString(data, CultureInfo.InvariantCulture)?.Replace("\r\n", " ").Replace('\n', ' ').Replace('\r', ' ');
                if (!string.IsNullOrEmpty(text))
                {
                    lines.Add(value.Key + suffix + " " + text);
                }
            }
        }
    }
}
