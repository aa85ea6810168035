/*
 * Holds one hole test step: drill, hole and termination types, a drill point type, seven
 * toleranced dimensions, thread data and optional fastener data. Attributes on the class declare
 * eight export groups. Attributes on the properties map each value into those groups through
 * translators and placeholder tokens, and mark the step's own values with TestStepValue entries.
 * The seven dimensions are NominalValue objects that are created once and have fixed dimension
 * types. Update and Copy move their contents into existing instances with CopyTo, while every
 * other member is copied by assignment.
 */
using Talratra.Standards;
using Talratra.Testplan.Common.CommonTolerances;
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.Export.Translators;
using Talratra.Testplan.Common.TestStep.Attributes;
using Talratra.Units;
using System;

namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Eight export groups are declared here, and their names are the group strings that every
    /// ExportValue and ExportValueComplex below refers to. The first seven groups take a fifth
    /// argument naming a property of this class, such as DrillPointAngleDimensionClass, which
    /// returns that group's dimension class. The "Thread" group has only four arguments and no such
    /// property. Renaming a group here means renaming the same string on every property attribute
    /// that targets it.
    /// </summary>
    [ExportType("DrillPointAngle", "ExportType_Hole_DrillPointAngle", "", "DrillPointAngle", "DrillPointAngleDimensionClass")]
    [ExportType("CenterHoleDepth", "ExportType_Hole_CenterHoleDepth", "", "CenterHoleDepth", "CenterHoleDepthDimensionClass")]
    [ExportType("CenterHoleDiameter", "ExportType_Hole_CenterHoleDiameter", "", "CenterHoleDiameter", "CenterHoleDiameterDimensionClass")]
    [ExportType("ThreadDepth", "ExportType_Hole_ThreadDepth", "", "ThreadDepth", "ThreadDepthDimensionClass")]
    [ExportType("CountersunkHeadDiameter", "ExportType_Hole_CountersunkHeadDiameter", "", "CountersunkHeadDiameter", "CountersunkHeadDiameterDimensionClass")]
    [ExportType("CountersunkHeadDepth", "ExportType_Hole_CountersunkHeadDepth", "", "CountersunkHeadDepth", "CountersunkHeadDepthDimensionClass")]
    [ExportType("CountersunkHeadAngle", "ExportType_Hole_CountersunkHeadAngle", "", "CountersunkHeadAngle", "CountersunkHeadAngleDimensionClass")]
    [ExportType("Thread", "ExportType_Hole_Thread", "", "Thread")]
    public class TestStepHole : TestStepBase
    {
        #region properties

        /// <summary>
        /// The drill point type is exported once into each of the eight groups, each with its own
        /// GUID and the "{dpt}" token and DrillPointTypeTranslator. So every exported row, whatever
        /// dimension it carries, also carries the drill point type. It starts as Flat, unlike
        /// DrillType, HoleType and TerminationType, which start at their enum default.
        /// </summary>
        [TestStepValue("{2B706117-2640-4630-8AFE-AAD2094BE0CF}", "TestStepValue_Hole_DrillPointType", "", "", typeof(DrillPointTypeInfo))]
        [ExportValue("{A6829712-9B3C-44A5-98F2-8922A68F3C0D}", "DrillPointAngle", "ExportValue_Hole_DrillPointType", "{dpt}", "DrillPointType", false, typeof(DrillPointTypeTranslator))]
        [ExportValue("{38A2CC14-0FB2-4482-B781-FEE29631A574}", "CenterHoleDepth", "ExportValue_Hole_DrillPointType", "{dpt}", "DrillPointType", false, typeof(DrillPointTypeTranslator))]
        [ExportValue("{F6DC5A9C-B137-4C55-A227-F48E6CEF05DF}", "CenterHoleDiameter", "ExportValue_Hole_DrillPointType", "{dpt}", "DrillPointType", false, typeof(DrillPointTypeTranslator))]
        [ExportValue("{351D873E-FCE2-4934-9D2D-E36D71C79D6D}", "ThreadDepth", "ExportValue_Hole_DrillPointType", "{dpt}", "DrillPointType", false, typeof(DrillPointTypeTranslator))]
        [ExportValue("{742695C9-FA30-4445-83E3-A78975C57A4A}", "CountersunkHeadDiameter", "ExportValue_Hole_DrillPointType", "{dpt}", "DrillPointType", false, typeof(DrillPointTypeTranslator))]
        [ExportValue("{337F949C-4C4F-4A1E-B8BF-E09B18D02567}", "CountersunkHeadDepth", "ExportValue_Hole_DrillPointType", "{dpt}", "DrillPointType", false, typeof(DrillPointTypeTranslator))]
        [ExportValue("{2757E6E7-090A-409A-8B16-EE854B758115}", "CountersunkHeadAngle", "ExportValue_Hole_DrillPointType", "{dpt}", "DrillPointType", false, typeof(DrillPointTypeTranslator))]
        [ExportValue("{CA173C32-64CC-4C10-9AD9-C58153E8C06F}", "Thread", "ExportValue_Hole_DrillPointType", "{dpt}", "DrillPointType", false, typeof(DrillPointTypeTranslator))]
        public EnumDrillPointType DrillPointType { get; set; } = EnumDrillPointType.Flat;

        /// <summary>
        /// The drill point angle is built with the Angle dimension type and value 0. Its ten
        /// ExportValueComplex entries all target the "DrillPointAngle" group and pick members by
        /// path, such as "Value", "Deviation.LowerDeviation" and "Unit.Sign". Each entry has a
        /// token such as "{v}" or "{ld}", and four of them have a translator. The setter is private
        /// so the instance is never replaced, and Update and Copy fill it through CopyTo instead.
        /// </summary>
        [TestStepValue("{D27F419F-99E9-43A7-B818-76FD9088513C}", "TestStepValue_Hole_DrillPointAngle")]
        [ExportValueComplex("{8E0DB0E6-A1EC-4D2B-872C-4ACACCEF35C8}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle", "Value", "{v}", "Value", typeof(NominalValueTranslator))]
        [ExportValueComplex("{9A592ED7-29A6-491D-91DF-D6A27610B2A2}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle_LowerDeviation", "Deviation.LowerDeviation", "{ld}", "LowerDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{CAFFCE49-A6A9-41D4-8AD9-ACDCED3073BF}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle_UpperDeviation", "Deviation.UpperDeviation", "{ud}", "UpperDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{02D8A7C3-EEB2-4706-8595-F73E9594CDDB}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle_ISO", "Deviation.ISODeviation", "{iso}", "ISODeviation")]
        [ExportValueComplex("{6615E6A0-E375-48B5-BB9A-F64BEC5FD8D0}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle_DeviationType", "Deviation.DeviationType", "{det}", "DeviationType", typeof(DeviationTypeTranslator))]
        [ExportValueComplex("{7D940EF5-C95C-4833-8BC3-2DC48BFF6C3B}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle_DeviationPrecision", "Deviation.Precision", "{dp}", "DeviationPrecision")]
        [ExportValueComplex("{85EC0383-081C-4D6F-A616-29C9C5B2B1A3}", "DrillPointAngle", "ExportValue_Precision", "Precision", "{p}", "Precision")]
        [ExportValueComplex("{CAA06B85-29CC-4358-B43D-553A4D0F8617}", "DrillPointAngle", "ExportValue_DimensionType", "ValueType", "{vt}", "ValueType", typeof(DimensionTypeTranslator))]
        [ExportValueComplex("{D55B10FD-35B3-4FCC-81CE-B65E0CEFA958}", "DrillPointAngle", "ExportValue_UnitSign", "Unit.Sign", "{us}", "UnitSign")]
        [ExportValueComplex("{22EDE99F-6C7B-47EF-8DA7-D31E5D6FCF1B}", "DrillPointAngle", "ExportValue_UnitText", "Unit.Name", "{ut}", "UnitText")]
        public NominalValue DrillPointAngle { get; private set; } = new NominalValue(EnumDimensionType.Angle) { Value = 0 };

        /// <summary>
        /// The centre hole depth uses the Length dimension type and starts at 0. It repeats the
        /// same ten path and token pairs as DrillPointAngle, but in the "CenterHoleDepth" group and
        /// with its own GUIDs. Any new export column has to be added to each of the seven
        /// dimensions separately if they are to stay alike.
        /// </summary>
        [TestStepValue("{090F6072-DD28-4FEE-BE4B-B05B1D9DE9B7}", "TestStepValue_Hole_CenterHoleDepth")]
        [ExportValueComplex("{47443243-9C0E-436E-A39C-9AEDB201D044}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth", "Value", "{v}", "Value", typeof(NominalValueTranslator))]
        [ExportValueComplex("{E0DF024A-B40C-46F2-814D-594C834AF923}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth_LowerDeviation", "Deviation.LowerDeviation", "{ld}", "LowerDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{157B8BDE-3857-4BA8-9630-DD70013C7ED7}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth_UpperDeviation", "Deviation.UpperDeviation", "{ud}", "UpperDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{E30A9E10-50EE-4980-8D74-9DE26C156F2F}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth_ISO", "Deviation.ISODeviation", "{iso}", "ISODeviation")]
        [ExportValueComplex("{7EDB2044-6CB1-4D7E-B6D1-982B448D6FF9}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth_DeviationType", "Deviation.DeviationType", "{det}", "DeviationType", typeof(DeviationTypeTranslator))]
        [ExportValueComplex("{A0717675-7585-453C-8D18-4E68D2527AE8}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth_DeviationPrecision", "Deviation.Precision", "{dp}", "DeviationPrecision")]
        [ExportValueComplex("{D38EF5B7-C540-430F-8574-BA9AE0C5985B}", "CenterHoleDepth", "ExportValue_Precision", "Precision", "{p}", "Precision")]
        [ExportValueComplex("{A322FFAB-4E49-48E0-B527-335333B48E73}", "CenterHoleDepth", "ExportValue_DimensionType", "ValueType", "{vt}", "ValueType", typeof(DimensionTypeTranslator))]
        [ExportValueComplex("{36905DAB-730E-43BD-A78B-374DB33C5EED}", "CenterHoleDepth", "ExportValue_UnitSign", "Unit.Sign", "{us}", "UnitSign")]
        [ExportValueComplex("{46EB2C1A-2C70-4380-A9C8-EF09B4CFFD16}", "CenterHoleDepth", "ExportValue_UnitText", "Unit.Name", "{ut}", "UnitText")]
        public NominalValue CenterHoleDepth { get; private set; } = new NominalValue(EnumDimensionType.Length) { Value = 0 };

        /// <summary>
        /// The centre hole diameter is created with the Diameter dimension type. Its export group's
        /// class property, CenterHoleDiameterDimensionClass, still returns Length, so the dimension
        /// type and the dimension class are separate settings. Its ten export entries follow the
        /// same pattern as the other dimensions.
        /// </summary>
        [TestStepValue("{C0C0753C-9E21-4C89-92EE-A93580B64330}", "TestStepValue_Hole_CenterHoleDiameter")]
        [ExportValueComplex("{75CFDC01-F19A-4957-A58C-BF91AEF38587}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter", "Value", "{v}", "Value", typeof(NominalValueTranslator))]
        [ExportValueComplex("{9FC50386-B7CE-4CAA-A146-AB1336F8C350}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter_LowerDeviation", "Deviation.LowerDeviation", "{ld}", "LowerDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{F36C14A0-C8C4-4EE9-BF35-3201B4658522}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter_UpperDeviation", "Deviation.UpperDeviation", "{ud}", "UpperDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{9B566596-0359-4917-9279-D974B25797DF}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter_ISO", "Deviation.ISODeviation", "{iso}", "ISODeviation")]
        [ExportValueComplex("{4FA510BD-0C14-47B7-AD47-29B7ED0C70EF}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter_DeviationType", "Deviation.DeviationType", "{det}", "DeviationType", typeof(DeviationTypeTranslator))]
        [ExportValueComplex("{1CEEE56D-D885-439A-AC15-6C96F86EFA7F}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter_DeviationPrecision", "Deviation.Precision", "{dp}", "DeviationPrecision")]
        [ExportValueComplex("{83943A39-41BB-4D8B-966F-9EEAAE1EFF4B}", "CenterHoleDiameter", "ExportValue_Precision", "Precision", "{p}", "Precision")]
        [ExportValueComplex("{55C2F414-CD13-4116-B54D-EFA5DEA47794}", "CenterHoleDiameter", "ExportValue_DimensionType", "ValueType", "{vt}", "ValueType", typeof(DimensionTypeTranslator))]
        [ExportValueComplex("{774523C7-5868-4E56-8453-3C5790655608}", "CenterHoleDiameter", "ExportValue_UnitSign", "Unit.Sign", "{us}", "UnitSign")]
        [ExportValueComplex("{66EFEB09-7BBE-454C-9945-AAD130185B6E}", "CenterHoleDiameter", "ExportValue_UnitText", "Unit.Name", "{ut}", "UnitText")]
        public NominalValue CenterHoleDiameter { get; private set; } = new NominalValue(EnumDimensionType.Diameter) { Value = 0 };

        /// <summary>
        /// This dimension exports into the "ThreadDepth" group with the Length type and initial
        /// value 0. It is separate from the "Depth" member of Thread, which is exported into the
        /// "Thread" group under the "{d}" token. The two depths are stored and copied
        /// independently.
        /// </summary>
        [TestStepValue("{45E74220-8781-4B34-B508-F52EF421A78F}", "TestStepValue_Hole_ThreadDepth")]
        [ExportValueComplex("{C9276C8A-8684-4DA7-A994-F0ECEEF13A47}", "ThreadDepth", "ExportValue_Hole_ThreadDepth", "Value", "{v}", "Value", typeof(NominalValueTranslator))]
        [ExportValueComplex("{F0BEE5B4-B828-4B09-A642-7519FCAFB3DC}", "ThreadDepth", "ExportValue_Hole_ThreadDepth_LowerDeviation", "Deviation.LowerDeviation", "{ld}", "LowerDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{4EEB33B2-B37E-4CF7-9D8F-3661B93751E5}", "ThreadDepth", "ExportValue_Hole_ThreadDepth_UpperDeviation", "Deviation.UpperDeviation", "{ud}", "UpperDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{998828C3-F015-4AA4-96D6-8BADAF8424BA}", "ThreadDepth", "ExportValue_Hole_ThreadDepth_ISO", "Deviation.ISODeviation", "{iso}", "ISODeviation")]
        [ExportValueComplex("{E43171BE-6402-44C0-85CB-31D2E8821A45}", "ThreadDepth", "ExportValue_Hole_ThreadDepth_DeviationType", "Deviation.DeviationType", "{det}", "DeviationType", typeof(DeviationTypeTranslator))]
        [ExportValueComplex("{F8E163FF-1E32-4689-8A6B-8BF96ABCAD09}", "ThreadDepth", "ExportValue_Hole_ThreadDepth_DeviationPrecision", "Deviation.Precision", "{dp}", "DeviationPrecision")]
        [ExportValueComplex("{449333C7-89EB-4443-BF3D-CEC4664EA2AA}", "ThreadDepth", "ExportValue_Precision", "Precision", "{p}", "Precision")]
        [ExportValueComplex("{6A3E5FEF-FA0E-421D-A8D1-998F92BA63C6}", "ThreadDepth", "ExportValue_DimensionType", "ValueType", "{vt}", "ValueType", typeof(DimensionTypeTranslator))]
        [ExportValueComplex("{27770FEA-BB52-4989-9253-4B582210CC82}", "ThreadDepth", "ExportValue_UnitSign", "Unit.Sign", "{us}", "UnitSign")]
        [ExportValueComplex("{0BE2EFCA-90D0-4F39-86A0-DE5ABBC46DD8}", "ThreadDepth", "ExportValue_UnitText", "Unit.Name", "{ut}", "UnitText")]
        public NominalValue ThreadDepth { get; private set; } = new NominalValue(EnumDimensionType.Length) { Value = 0 };

        /// <summary>
        /// The countersunk head diameter uses the Diameter dimension type like CenterHoleDiameter,
        /// and its class property also returns Length. Its ten export entries target the
        /// "CountersunkHeadDiameter" group.
        /// </summary>
        [TestStepValue("{DEAB4710-DFBC-4C82-BE52-78CE9E4AAEB7}", "TestStepValue_Hole_CountersunkHeadDiameter")]
        [ExportValueComplex("{5E7E2C61-6131-4A77-A9F2-911C6AFB6977}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter", "Value", "{v}", "Value", typeof(NominalValueTranslator))]
        [ExportValueComplex("{116E0BC1-EF05-42A1-9B24-567CEC55EBEA}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter_LowerDeviation", "Deviation.LowerDeviation", "{ld}", "LowerDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{E6ACFC5D-422C-4760-919A-08A2D86A2B25}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter_UpperDeviation", "Deviation.UpperDeviation", "{ud}", "UpperDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{091C1F20-D5CF-454E-A9B7-80290A7D0D07}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter_ISO", "Deviation.ISODeviation", "{iso}", "ISODeviation")]
        [ExportValueComplex("{4C6920A5-89DE-432B-8A21-4C0BDB5F5667}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter_DeviationType", "Deviation.DeviationType", "{det}", "DeviationType", typeof(DeviationTypeTranslator))]
        [ExportValueComplex("{ADD24208-9328-4258-A75B-DEC11A89D8AC}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter_DeviationPrecision", "Deviation.Precision", "{dp}", "DeviationPrecision")]
        [ExportValueComplex("{84EF9C5E-C74C-4C71-AE7E-3C2185669639}", "CountersunkHeadDiameter", "ExportValue_Precision", "Precision", "{p}", "Precision")]
        [ExportValueComplex("{9D0B1B91-E106-4F01-9449-03C364F8C626}", "CountersunkHeadDiameter", "ExportValue_DimensionType", "ValueType", "{vt}", "ValueType", typeof(DimensionTypeTranslator))]
        [ExportValueComplex("{AFE62D89-172F-460B-BBF7-BAA10E66D9DE}", "CountersunkHeadDiameter", "ExportValue_UnitSign", "Unit.Sign", "{us}", "UnitSign")]
        [ExportValueComplex("{8562E1F6-5812-411F-99C8-5CF5AAED56AF}", "CountersunkHeadDiameter", "ExportValue_UnitText", "Unit.Name", "{ut}", "UnitText")]
        public NominalValue CountersunkHeadDiameter { get; private set; } = new NominalValue(EnumDimensionType.Diameter) { Value = 0 };

        /// <summary>
        /// The countersunk head depth is a Length dimension starting at 0. Its ten export entries
        /// target the "CountersunkHeadDepth" group, with the same paths and translators as the
        /// other length dimensions.
        /// </summary>
        [TestStepValue("{D75BA544-E0C0-420F-8AE1-A83D8D1B4B9C}", "TestStepValue_Hole_CountersunkHeadDepth")]
        [ExportValueComplex("{96296A31-721D-4E2D-BBEF-A08B41FFD5AE}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth", "Value", "{v}", "Value", typeof(NominalValueTranslator))]
        [ExportValueComplex("{E794313A-0543-469A-BB53-04F3D280B9FE}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth_LowerDeviation", "Deviation.LowerDeviation", "{ld}", "LowerDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{66EBA7FF-DF5D-4495-9717-E1EE99ED1730}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth_UpperDeviation", "Deviation.UpperDeviation", "{ud}", "UpperDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{20088EFB-05F4-4C3F-98DE-DFEF41D5D3B1}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth_ISO", "Deviation.ISODeviation", "{iso}", "ISODeviation")]
        [ExportValueComplex("{D4BD26C7-9C73-435C-AFFD-4A05C5B11BC0}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth_DeviationType", "Deviation.DeviationType", "{det}", "DeviationType", typeof(DeviationTypeTranslator))]
        [ExportValueComplex("{E114517D-9752-4AB4-97C4-7907FC383669}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth_DeviationPrecision", "Deviation.Precision", "{dp}", "DeviationPrecision")]
        [ExportValueComplex("{007FF309-0484-4E83-B62D-000874CF7609}", "CountersunkHeadDepth", "ExportValue_Precision", "Precision", "{p}", "Precision")]
        [ExportValueComplex("{AEE5D790-ECBA-4E55-84DB-FF13D85E3336}", "CountersunkHeadDepth", "ExportValue_DimensionType", "ValueType", "{vt}", "ValueType", typeof(DimensionTypeTranslator))]
        [ExportValueComplex("{8A2DC9DA-C9FA-4EB1-81C3-69EC499841C3}", "CountersunkHeadDepth", "ExportValue_UnitSign", "Unit.Sign", "{us}", "UnitSign")]
        [ExportValueComplex("{0556AF00-C6E9-48F0-B4EC-3D45780CF8A6}", "CountersunkHeadDepth", "ExportValue_UnitText", "Unit.Name", "{ut}", "UnitText")]
        public NominalValue CountersunkHeadDepth { get; private set; } = new NominalValue(EnumDimensionType.Length) { Value = 0 };

        /// <summary>
        /// The countersunk head angle is the second Angle dimension, next to DrillPointAngle, and
        /// its class property returns Angle. Its upper deviation entry uses the token "{up}", while
        /// every other dimension uses "{ud}" at that position. Anything that looks values up by
        /// token sees that difference.
        /// </summary>
        [TestStepValue("{277F7797-85B6-4D80-A7E0-A93EF3634163}", "TestStepValue_Hole_CountersunkHeadAngle")]
        [ExportValueComplex("{89EE58ED-CE05-4433-879D-44B705F40DDA}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle", "Value", "{v}", "Value", typeof(NominalValueTranslator))]
        [ExportValueComplex("{FD088A8A-5D68-43C6-B4F0-921EAF61F7B7}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle_LowerDeviation", "Deviation.LowerDeviation", "{ld}", "LowerDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{13CA4155-C706-4614-8DF0-8E35DEAE0E2B}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle_UpperDeviation", "Deviation.UpperDeviation", "{up}", "UpperDeviation", typeof(DeviationTranslator))]
        [ExportValueComplex("{B515F445-BB38-44F3-8544-1D4203AA9591}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle_ISO", "Deviation.ISODeviation", "{iso}", "ISODeviation")]
        [ExportValueComplex("{43117D72-611E-4AB6-8C76-69F983720333}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle_DeviationType", "Deviation.DeviationType", "{det}", "DeviationType", typeof(DeviationTypeTranslator))]
        [ExportValueComplex("{4D7EF1B7-0C78-4F45-983D-7D70AD90AD35}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle_DeviationPrecision", "Deviation.Precision", "{dp}", "DeviationPrecision")]
        [ExportValueComplex("{F8128F56-BA33-49C3-A5A1-DA609F8BFFA6}", "CountersunkHeadAngle", "ExportValue_Precision", "Precision", "{p}", "Precision")]
        [ExportValueComplex("{26FB754D-EACE-4724-A39D-1D324FFA9444}", "CountersunkHeadAngle", "ExportValue_DimensionType", "ValueType", "{vt}", "ValueType", typeof(DimensionTypeTranslator))]
        [ExportValueComplex("{410C106F-6E7C-4741-8AB7-42ACD73619CC}", "CountersunkHeadAngle", "ExportValue_UnitSign", "Unit.Sign", "{us}", "UnitSign")]
        [ExportValueComplex("{D52B7D29-CA2E-446F-8838-F98F9A41C53C}", "CountersunkHeadAngle", "ExportValue_UnitText", "Unit.Name", "{ut}", "UnitText")]
        public NominalValue CountersunkHeadAngle { get; private set; } = new NominalValue(EnumDimensionType.Angle) { Value = 0 };

        #endregion

        /// <summary>
        /// A new step starts with the drill point type Flat and the seven dimensions at value 0,
        /// with their fixed dimension types. Thread, FastenerData, ThreadClass and ThreadSize stay
        /// null until set.
        /// </summary>
        public TestStepHole()
        {
            // The step-level DimensionClass is set to Undefined. The per-group classes come from
            // the *DimensionClass properties named in the ExportType attributes at the top of the
            // class.
            DimensionClass = EnumDimensionClass.Undefined;
        }

        /// <summary>
        /// This value is exported with an empty group string rather than one of the eight group
        /// names. It always reports Hole.
        /// </summary>
        [ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}", "TestStepType", typeof(TestStepTypeTranslator))]
        public override EnumTestStepType TestStepType => EnumTestStepType.Hole;

        /// <summary>
        /// Like DrillPointType, the drill type is exported once into every one of the eight groups,
        /// with "{drt}" and DrillTypeTranslator. Its TestStepValue names DrillTypeInfo as its extra
        /// type. With no initializer it starts at the enum's default value.
        /// </summary>
        [TestStepValue("{F6E0A19E-EDB1-42DE-B86C-F1709282D489}", "TestStepValue_Hole_DrillType", "", "", typeof(DrillTypeInfo))]
        [ExportValue("{73D4A6B8-5800-4B98-A619-CD383327889C}", "DrillPointAngle", "ExportValue_Hole_DrillType", "{drt}", "DrillType", false, typeof(DrillTypeTranslator))]
        [ExportValue("{DFACFB89-E89F-4927-B588-E1C669128530}", "CenterHoleDepth", "ExportValue_Hole_DrillType", "{drt}", "DrillType", false, typeof(DrillTypeTranslator))]
        [ExportValue("{19CBD2B3-2423-4516-9439-AD130401638C}", "CenterHoleDiameter", "ExportValue_Hole_DrillType", "{drt}", "DrillType", false, typeof(DrillTypeTranslator))]
        [ExportValue("{FD09747F-07A7-4487-A778-4B4085397803}", "ThreadDepth", "ExportValue_Hole_DrillType", "{drt}", "DrillType", false, typeof(DrillTypeTranslator))]
        [ExportValue("{999CDA26-2C1A-47D4-84D3-63D29B9007C6}", "CountersunkHeadDiameter", "ExportValue_Hole_DrillType", "{drt}", "DrillType", false, typeof(DrillTypeTranslator))]
        [ExportValue("{899C3457-63A4-4971-91B9-7DE052BFDA65}", "CountersunkHeadDepth", "ExportValue_Hole_DrillType", "{drt}", "DrillType", false, typeof(DrillTypeTranslator))]
        [ExportValue("{41F8AAF5-7A43-4685-A2CA-FC1482579E99}", "CountersunkHeadAngle", "ExportValue_Hole_DrillType", "{drt}", "DrillType", false, typeof(DrillTypeTranslator))]
        [ExportValue("{C2BC6D67-C4C2-4BD6-A834-CB9BD3AB4ECE}", "Thread", "ExportValue_Hole_DrillType", "{drt}", "DrillType", false, typeof(DrillTypeTranslator))]
        public EnumDrillType DrillType { get; set; }

        /// <summary>
        /// The hole type follows the same pattern with eight ExportValue entries, one per group,
        /// under "{hot}" through HoleTypeTranslator. It starts at the enum default.
        /// </summary>
        [TestStepValue("{8F85AB9C-B2A6-43EA-BB2E-B06D00B2ED33}", "TestStepValue_Hole_HoleType", "", "", typeof(HoleTypeInfo))]
        [ExportValue("{ECA98A8C-3C9B-4769-9263-4B78182D8D1F}", "DrillPointAngle", "ExportValue_Hole_HoleType", "{hot}", "HoleType", false, typeof(HoleTypeTranslator))]
        [ExportValue("{923BA7F9-044E-4D0D-8270-3165EC40A5B1}", "CenterHoleDepth", "ExportValue_Hole_HoleType", "{hot}", "HoleType", false, typeof(HoleTypeTranslator))]
        [ExportValue("{80E4B257-F9D9-4EF5-A36C-24BD22DC9640}", "CenterHoleDiameter", "ExportValue_Hole_HoleType", "{hot}", "HoleType", false, typeof(HoleTypeTranslator))]
        [ExportValue("{60932636-2E2C-4160-B94B-96B4D60B4B01}", "ThreadDepth", "ExportValue_Hole_HoleType", "{hot}", "HoleType", false, typeof(HoleTypeTranslator))]
        [ExportValue("{B9E6886B-D62F-4190-837B-9EC0680B349A}", "CountersunkHeadDiameter", "ExportValue_Hole_HoleType", "{hot}", "HoleType", false, typeof(HoleTypeTranslator))]
        [ExportValue("{2A541425-41BC-4498-9C80-C9319D898B80}", "CountersunkHeadDepth", "ExportValue_Hole_HoleType", "{hot}", "HoleType", false, typeof(HoleTypeTranslator))]
        [ExportValue("{ADB7EF3B-5540-430E-AF66-8B50387519F6}", "CountersunkHeadAngle", "ExportValue_Hole_HoleType", "{hot}", "HoleType", false, typeof(HoleTypeTranslator))]
        [ExportValue("{5C1C8AA4-3810-4318-BEBD-E3E9CAAFD1B6}", "Thread", "ExportValue_Hole_HoleType", "{hot}", "HoleType", false, typeof(HoleTypeTranslator))]
        public EnumHoleType HoleType { get; set; }

        /// <summary>
        /// The termination type also goes into all eight groups under "{tet}" through
        /// TerminationTypeTranslator. It starts at the enum default.
        /// </summary>
        [TestStepValue("{59546188-0F56-4A95-93F1-AAADEE566759}", "TestStepValue_Hole_TerminationType", "", "", typeof(HoleTerminationTypeInfo))]
        [ExportValue("{23E49E7A-AA77-4966-8108-7E25BFFC546C}", "DrillPointAngle", "ExportValue_Hole_TerminationType", "{tet}", "TerminationType", false, typeof(TerminationTypeTranslator))]
        [ExportValue("{8FE9AA0C-A87C-4A9F-A814-4A2FC504E2A2}", "CenterHoleDepth", "ExportValue_Hole_TerminationType", "{tet}", "TerminationType", false, typeof(TerminationTypeTranslator))]
        [ExportValue("{15E168F9-3E42-4EEE-9C70-AB0A1F4AA5DE}", "CenterHoleDiameter", "ExportValue_Hole_TerminationType", "{tet}", "TerminationType", false, typeof(TerminationTypeTranslator))]
        [ExportValue("{1ED48B9E-7EE7-4B9D-A863-583E2A7B8042}", "ThreadDepth", "ExportValue_Hole_TerminationType", "{tet}", "TerminationType", false, typeof(TerminationTypeTranslator))]
        [ExportValue("{6BE580F6-7250-4B5B-A9DB-6946659C2522}", "CountersunkHeadDiameter", "ExportValue_Hole_TerminationType", "{tet}", "TerminationType", false, typeof(TerminationTypeTranslator))]
        [ExportValue("{A95E3D23-FDB1-41F5-9FCB-32EDBBA1A3D2}", "CountersunkHeadDepth", "ExportValue_Hole_TerminationType", "{tet}", "TerminationType", false, typeof(TerminationTypeTranslator))]
        [ExportValue("{BC55F7AF-6023-4F99-B866-DFC36BA6C492}", "CountersunkHeadAngle", "ExportValue_Hole_TerminationType", "{tet}", "TerminationType", false, typeof(TerminationTypeTranslator))]
        [ExportValue("{DB288EA7-9378-4DAA-AAF8-A97449544CDE}", "Thread", "ExportValue_Hole_TerminationType", "{tet}", "TerminationType", false, typeof(TerminationTypeTranslator))]
        public EnumHoleTerminationType TerminationType { get; set; }
        /// <summary>
        /// These seven read-only properties are the ones named by the ExportType attributes. Only
        /// the two angle groups return Angle, and the five depth and diameter groups return Length.
        /// They hold no state and are not copied.
        /// </summary>
        public EnumDimensionClass DrillPointAngleDimensionClass => EnumDimensionClass.Angle;
        public EnumDimensionClass CenterHoleDepthDimensionClass => EnumDimensionClass.Length;
        public EnumDimensionClass CenterHoleDiameterDimensionClass => EnumDimensionClass.Length;
        public EnumDimensionClass ThreadDepthDimensionClass => EnumDimensionClass.Length;
        public EnumDimensionClass CountersunkHeadDiameterDimensionClass => EnumDimensionClass.Length;
        public EnumDimensionClass CountersunkHeadDepthDimensionClass => EnumDimensionClass.Length;
        public EnumDimensionClass CountersunkHeadAngleDimensionClass => EnumDimensionClass.Angle;
        /// <summary>
        /// FastenerData has no attributes and may stay null. Update and Copy rebuild it from
        /// Fastener and FitType only when the source has one.
        /// </summary>
        public FastenerData FastenerData { get; set; }

        /// <summary>
        /// These six entries export members of Thread into the "Thread" group, such as "Size" to
        /// "{ts}" and "Depth" to "{d}". They use no translator, and the fifth entry's name reads
        /// "ThreadTPPitch". Thread itself carries no TestStepValue attribute, unlike ThreadClass
        /// and ThreadSize below.
        /// </summary>
        [ExportValueComplex("{4FA57219-454D-4FC7-A994-85FA20C26901}", "Thread", "ExportValue_ThreadSize", "Size", "{ts}", "ThreadSize")]
        [ExportValueComplex("{A81DD2F3-F270-4CB2-8DCF-E150D117629F}", "Thread", "ExportValue_ThreadTPIPitch", "TPIPitch", "{tpi}", "ThreadTPPitch")]
        [ExportValueComplex("{C8BEE98C-7698-4C88-BB2F-1A5EA839F39A}", "Thread", "ExportValue_ThreadName", "Name", "{tn}", "ThreadName")]
        [ExportValueComplex("{AF2091BE-8C49-4AA4-9D4F-8556C858EC79}", "Thread", "ExportValue_ThreadClass", "ThreadClass", "{tc}", "ThreadClass")]
        [ExportValueComplex("{7CAB1D11-9055-47CC-8B9F-F2A6DBC5E9DD}", "Thread", "ExportValue_ThreadDepth", "Depth", "{d}", "ThreadDepth")]
        [ExportValueComplex("{13B895C8-1E6D-4BB6-B992-72C82BBE0879}", "Thread", "ExportValue_ThreadRunout", "Runout", "{ro}", "ThreadRunout")]
        public Thread Thread { get; set; }

        /// <summary>
        /// The "Thread" group's dimension type comes from this constant Other value through
        /// DimensionTypeTranslator. The other groups read theirs from each NominalValue's
        /// "ValueType" path.
        /// </summary>
        [ExportValue("{B13B195A-23A6-423E-8CAC-EDE70189161A}", "Thread", "ExportValue_DimensionType", "{vt}", "ThreadDimensionType", typeof(DimensionTypeTranslator))]
        public EnumDimensionType ThreadDimensionType => EnumDimensionType.Other;

        /// <summary>
        /// The thread class is kept as a plain string, which may be null. Its TestStepValue names
        /// ThreadTypeInfo as its extra type.
        /// </summary>
        [TestStepValue("{1D6539D9-3C75-48B7-88EF-3BDD29673A2F}", "TestStepValue_Hole_ThreadClass", "", "", typeof(ThreadTypeInfo))]
        public string ThreadClass { get; set; }

        /// <summary>
        /// The thread size is a plain string with no info type. It is separate from the "Size"
        /// member exported from Thread.
        /// </summary>
        [TestStepValue("{DC80905B-360E-4797-AB05-D9757E01F2F3}", "TestStepValue_Hole_Thread")]
        public string ThreadSize { get; set; }

        /// <summary>
        /// ThreadFullDepth is not exported by any attribute here. It is still copied by Update and
        /// Copy.
        /// </summary>
        [TestStepValue("{31CD5873-BCB1-47F2-985F-BBC47B445142}", "TestStepValue_Hole_ThreadFullDepth", "", "", typeof(ThreadFullDepthTypeInfo))]
        public EnumThreadFullDepthType ThreadFullDepth { get; set; }

        #region overrides

        /// <summary>
        /// Overwrites this step's state from another step while keeping this object's identity and
        /// its seven NominalValue instances. The source must be a TestStepHole. Otherwise the "as"
        /// cast yields null, and the first member read from it throws NullReferenceException after
        /// Text has already been copied.
        /// </summary>
        public override void Update(TestStepBase sourceTestStep)
        {
            // The "as" cast gives null rather than throwing when the source is another step type.
            // So a wrong argument fails at the next line that reads from testStepHole.
            TestStepHole testStepHole = sourceTestStep as TestStepHole;

            // Text is read through the base reference and is the only base-level value Update
            // copies. Name, Number and DimensionClass of this step are left as they are.
            this.Text = sourceTestStep.Text;
            // Enum and string members are copied by plain assignment. Strings are immutable, so
            // sharing them between the two steps has no side effects.
            this.DrillType = testStepHole.DrillType;
            this.HoleType = testStepHole.HoleType;
            this.TerminationType = testStepHole.TerminationType;
            this.ThreadClass = testStepHole.ThreadClass;
            this.ThreadSize = testStepHole.ThreadSize;
            this.ThreadFullDepth = testStepHole.ThreadFullDepth;
            this.DrillPointType = testStepHole.DrillPointType;
            // CopyTo writes the source's values into this step's existing NominalValue. The target
            // must exist, which the property initializers guarantee, and the private setters leave
            // no other way to change it. Anyone holding a reference to this.DrillPointAngle sees
            // the new values after the call.
            testStepHole.DrillPointAngle.CopyTo(this.DrillPointAngle);
            testStepHole.CenterHoleDepth.CopyTo(this.CenterHoleDepth);
            testStepHole.CenterHoleDiameter.CopyTo(this.CenterHoleDiameter);
            testStepHole.ThreadDepth.CopyTo(this.ThreadDepth);
            testStepHole.CountersunkHeadDiameter.CopyTo(this.CountersunkHeadDiameter);
            testStepHole.CountersunkHeadDepth.CopyTo(this.CountersunkHeadDepth);
            testStepHole.CountersunkHeadAngle.CopyTo(this.CountersunkHeadAngle);
            // When the source has no FastenerData, this step keeps whatever FastenerData it
            // already had rather than being set to null. So after Update the two steps can differ
            // in this member.
            if (testStepHole.FastenerData != null)
            {
                // A new FastenerData is built from the source's Fastener and FitType, so the two
                // steps never hold the same FastenerData wrapper object.
                FastenerData = new FastenerData(testStepHole.FastenerData.Fastener, testStepHole.FastenerData.FitType);
            }
            // Thread is assigned directly, without a CopyTo or a new instance. How far the two
            // steps then share it depends on whether Thread is a class or a struct.
            this.Thread = testStepHole.Thread;
        }

        /// <summary>
        /// Builds a new TestStepHole with this step's values and returns it as TestStepBase. It
        /// uses the same member list as Update, but the new object is the target.
        /// </summary>
        public override TestStepBase Copy()
        {
            // The new instance's initializers create the seven NominalValue targets that the
            // CopyTo calls below write into. A fresh instance also starts with FastenerData null,
            // so the null check further down leaves it null when this step has none.
            TestStepHole testStepHole = new TestStepHole();
            // The base class Copy overload runs first on the new step, before the hole-specific
            // members are filled in. This method does not repeat Text, Name or Number itself.
            this.Copy(testStepHole);
            // The plain members follow in the same order as in Update. Keep the member lists of
            // Copy and Update in step when a property is added.
            testStepHole.DrillType = this.DrillType;
            testStepHole.HoleType = this.HoleType;
            testStepHole.TerminationType = this.TerminationType;
            testStepHole.ThreadClass = this.ThreadClass;
            testStepHole.ThreadSize = this.ThreadSize;
            testStepHole.ThreadFullDepth = this.ThreadFullDepth;
            testStepHole.DrillPointType = this.DrillPointType;
            // The direction is reversed from Update: this step's NominalValues are copied into the
            // new step's instances. That keeps the new step's values from sharing objects with
            // this step.
            this.DrillPointAngle.CopyTo(testStepHole.DrillPointAngle);
            this.CenterHoleDepth.CopyTo(testStepHole.CenterHoleDepth);
            this.CenterHoleDiameter.CopyTo(testStepHole.CenterHoleDiameter);
            this.ThreadDepth.CopyTo(testStepHole.ThreadDepth);
            this.CountersunkHeadDiameter.CopyTo(testStepHole.CountersunkHeadDiameter);
            this.CountersunkHeadDepth.CopyTo(testStepHole.CountersunkHeadDepth);
            this.CountersunkHeadAngle.CopyTo(testStepHole.CountersunkHeadAngle);
            // The fastener wrapper is only rebuilt when present. Otherwise the copy's FastenerData
            // stays null from construction, so the copy matches this step's null.
            if (this.FastenerData != null)
            {
                testStepHole.FastenerData = new FastenerData(this.FastenerData.Fastener, this.FastenerData.FitType);
            }
            // As in Update, the Thread reference is assigned rather than copied member by member.
            testStepHole.Thread = this.Thread;
            return testStepHole;
        }

        /// <summary>
        /// Builds a display text from the number and an optional name. For example, a Number that
        /// prints as 4 with Name "M6" gives "4 - M6". With a null or empty Name it gives just "4".
        /// </summary>
        public override string ToString()
        {
            // Number.ToString() is called on the base member Number and is always the first part
            // of the text.
            string text = Number.ToString();
            // The " - " separator is added only when Name is non-empty, so the text never ends
            // with a dangling dash.
            if (!string.IsNullOrEmpty(Name))
                text += " - " + Name;
            return text;
        }
        #endregion
    }
}
