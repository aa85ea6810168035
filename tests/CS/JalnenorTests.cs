/*
 * Checks that a JALNENORDocument writes each field as a text line of key, an optional slash with
 * an index, and the value, and that Save validates the document before it writes anything. The
 * first test sets document fields both directly and by reflection, adds two characteristics and
 * compares the whole file. The second gives a characteristic no K2001 and expects a refused save,
 * no file, one error and some warnings.
 */
using System.IO;
using System.Linq;
using Talratra.Testplan.Common.JALNENOR;
using Xunit;

namespace Talratra.Tests
{
    public class JalnenorTests
    {
        [Fact]
        public void SavesDocumentAndCharacteristicFieldsAsKLines()
        {
            ValueInfo type = ValueInfo.CharacteristicValues.Single(v => v.Key == "K2004");
            JALNENORDocument document = new JALNENORDocument { K1001 = "4711" };
            // The export sets the fields by reflection through ValueInfo.Property.
            ValueInfo.DocumentValues.Single(v => v.Key == "K1041").Property.SetValue(document, "D-100");
            // K2004 holds the predefined entry whose Id is 2, and the file line "K2004/1 2" shows
            // that the Id is what gets written, not the entry itself.
            document.Characteristics.Add(new JALNENORCharacteristic { K2001 = "1.1", K2002 = "Length", K2004 = type.PredefinedValues.Single(p => p.Id == 2), K2101 = 12.5, K2110 = 12.4, K2111 = 12.6 });
            document.Characteristics.Add(new JALNENORCharacteristic { K2001 = "2", K2002 = "Diameter", K2022 = 2, K2101 = 8 });
            string file = Path.GetTempFileName();

            SaveResult result = document.Save(file);

            Assert.Equal(EnumSaveResultType.Success, result.ResultType);
            Assert.True(type.HasPredefindedValues);
            // Document fields have no index, while characteristic fields carry their 1-based
            // position in the order they were added. With two characteristics K0100 reads 2.
            // Numbers drop trailing zeros, so K2101 = 8 writes "8". Unset fields, such as K2004 on
            // the second characteristic, write no line.
            Assert.Equal(new[] { "K0100 2", "K1001 4711", "K1041 D-100",
                "K2001/1 1.1", "K2002/1 Length", "K2004/1 2", "K2101/1 12.5", "K2110/1 12.4", "K2111/1 12.6",
                "K2001/2 2", "K2002/2 Diameter", "K2022/2 2", "K2101/2 8" }, File.ReadAllLines(file));
            File.Delete(file);
        }

        [Fact]
        public void RefusesToWriteACharacteristicWithoutNumber()
        {
            JALNENORDocument document = new JALNENORDocument();
            document.Characteristics.Add(new JALNENORCharacteristic { K2101 = 3 });
            // GetRandomFileName only builds a name and creates no file, so File.Exists can show
            // that Save wrote nothing; GetTempFileName would leave an empty file behind.
            string file = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());

            SaveResult result = document.Save(file);

            Assert.Equal(EnumSaveResultType.ValidationFailed, result.ResultType);
            Assert.False(File.Exists(file));
            // Exactly one result is an error, the missing K2001; a missing K2002 on the
            // characteristic and a missing K1001 on the document only warn.
            ValidationResult error = Assert.Single(result.ValidationResults, r => r.ErrorType == EnumValidationErrorType.Error);
            Assert.Contains("K2001", error.Message);
            Assert.Contains(result.ValidationResults, r => r.ErrorType == EnumValidationErrorType.Warning && r.Message.Contains("K2002"));
            Assert.Contains(result.ValidationResults, r => r.ErrorType == EnumValidationErrorType.Warning && r.Message.Contains("K1001"));
        }
    }
}
