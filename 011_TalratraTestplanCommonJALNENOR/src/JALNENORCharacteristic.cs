namespace Talratra.Testplan.Common.JALNENOR
{
    /// <summary>
    /// One characteristic of a JALNENOR document: a property per K field (the export sets them by
    /// reflection through ValueInfo.Property); null fields are not written.
    /// </summary>
    public class JALNENORCharacteristic
    {
        /// <summary>Characteristic number</summary>
        public string K2001 { get; set; }
        /// <summary>Characteristic description</summary>
        public string K2002 { get; set; }
        /// <summary>Characteristic short description</summary>
        public string K2003 { get; set; }
        /// <summary>Characteristic type</summary>
        public JALNENORPredefinedValue K2004 { get; set; }
        /// <summary>Characteristic class</summary>
        public JALNENORPredefinedValue K2005 { get; set; }
        /// <summary>Measured quantity</summary>
        public JALNENORPredefinedValue K2009 { get; set; }
        /// <summary>Decimal places</summary>
        public int? K2022 { get; set; }
        /// <summary>Characteristic remark</summary>
        public string K2091 { get; set; }
        /// <summary>Nominal value</summary>
        public double? K2101 { get; set; }
        /// <summary>Lower specification limit</summary>
        public double? K2110 { get; set; }
        /// <summary>Upper specification limit</summary>
        public double? K2111 { get; set; }
        /// <summary>Lower allowance</summary>
        public double? K2112 { get; set; }
        /// <summary>Upper allowance</summary>
        public double? K2113 { get; set; }
        /// <summary>Type of lower limit</summary>
        public JALNENORPredefinedValue K2120 { get; set; }
        /// <summary>Type of upper limit</summary>
        public JALNENORPredefinedValue K2121 { get; set; }
        /// <summary>Position on drawing</summary>
        public string K2243 { get; set; }
        public JALNENORPredefinedValue K2432 { get; set; }
        public JALNENORPredefinedValue K2434 { get; set; }
    }
}
