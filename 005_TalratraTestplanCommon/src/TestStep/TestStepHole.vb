' Holds the settings of a hole test step: drill, hole, termination and point kinds, seven
' toleranced dimensions, and fastener and thread data. Attributes tag these settings for the code
' that reflects over them. The class-level ExportType attributes declare eight export groups. Each
' property-level ExportValue or ExportValueComplex attribute names one of those groups as its
' second argument, so a value appears only under the groups it lists. Seven groups also name a
' read-only dimension-class property; the Thread group names none. Update and Copy move the state
' between instances, handing toleranced values to CopyTo and rebuilding fastener data from its
' parts.
Imports NCalc
Imports Talratra.Testplan.Common.JALNENOR
Imports Talratra.Testplan.Common.Export
Imports Talratra.Standards

Namespace Talratra.Testplan.Common.TestStep
    <ExportType("DrillPointAngle", "ExportType_Hole_DrillPointAngle", "DrillPointAngle", "DrillPointAngleDimensionClass")>
    <ExportType("CenterHoleDepth", "ExportType_Hole_CenterHoleDepth", "CenterHoleDepth", "CenterHoleDepthDimensionClass")>
    <ExportType("CenterHoleDiameter", "ExportType_Hole_CenterHoleDiameter", "CenterHoleDiameter", "CenterHoleDiameterDimensionClass")>
    <ExportType("ThreadDepth", "ExportType_Hole_ThreadDepth", "ThreadDepth", "ThreadDepthDimensionClass")>
    <ExportType("CountersunkHeadDiameter", "ExportType_Hole_CountersunkHeadDiameter", "CountersunkHeadDiameter", "CountersunkHeadDiameterDimensionClass")>
    <ExportType("CountersunkHeadDepth", "ExportType_Hole_CountersunkHeadDepth", "CountersunkHeadDepth", "CountersunkHeadDepthDimensionClass")>
    <ExportType("CountersunkHeadAngle", "ExportType_Hole_CountersunkHeadAngle", "CountersunkHeadAngle", "CountersunkHeadAngleDimensionClass")>
    <ExportType("Thread", "ExportType_Hole_Thread", "Thread")>
    Partial Public Class TestStepHole
        Inherits TestStepBase

        ''' <summary>
        ''' Initialized to Hole and not reassigned anywhere in this part of the class, so the
        ''' overriding TestStepType property reports Hole for steps built here.
        ''' </summary>
        Private _TestStepType As EnumTestStepType = EnumTestStepType.Hole

        ''' <summary>
        ''' Unlike the other ExportValue attributes in this class, the group argument is empty, so
        ''' this value is not bound to one of the eight declared groups. It uses the {tt} token and
        ''' goes through TestStepTypeTranslator.
        ''' </summary>
        <ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}", GetType(TestStepTypeTranslator))>
        Public Overrides ReadOnly Property TestStepType As EnumTestStepType
            Get
                Return _TestStepType
            End Get
        End Property

        ''' <summary>
        ''' Defaults to Drilled. Update and Copy both carry it over by plain assignment, since it is
        ''' an enum.
        ''' </summary>
        Private _DrillType As EnumDrillType = EnumDrillType.Drilled
        ''' <summary>
        ''' TestStepValue registers the property by identifier and resource key, with DrillTypeInfo
        ''' as its info type. The eight ExportValue lines then repeat it once per export group. Each
        ''' line has its own identifier but shares the {drt} token, so the drill type is available
        ''' in every group's output.
        ''' </summary>
        <TestStepValue("{F6E0A19E-EDB1-42DE-B86C-F1709282D489}", "TestStepValue_Hole_DrillType", "", "", GetType(DrillTypeInfo))>
        <ExportValue("{73D4A6B8-5800-4B98-A619-CD383327889C}", "DrillPointAngle", "ExportValue_Hole_DrillType", "{drt}", False, GetType(DrillTypeTranslator))>
        <ExportValue("{DFACFB89-E89F-4927-B588-E1C669128530}", "CenterHoleDepth", "ExportValue_Hole_DrillType", "{drt}", False, GetType(DrillTypeTranslator))>
        <ExportValue("{19CBD2B3-2423-4516-9439-AD130401638C}", "CenterHoleDiameter", "ExportValue_Hole_DrillType", "{drt}", False, GetType(DrillTypeTranslator))>
        <ExportValue("{FD09747F-07A7-4487-A778-4B4085397803}", "ThreadDepth", "ExportValue_Hole_DrillType", "{drt}", False, GetType(DrillTypeTranslator))>
        <ExportValue("{999CDA26-2C1A-47D4-84D3-63D29B9007C6}", "CountersunkHeadDiameter", "ExportValue_Hole_DrillType", "{drt}", False, GetType(DrillTypeTranslator))>
        <ExportValue("{899C3457-63A4-4971-91B9-7DE052BFDA65}", "CountersunkHeadDepth", "ExportValue_Hole_DrillType", "{drt}", False, GetType(DrillTypeTranslator))>
        <ExportValue("{41F8AAF5-7A43-4685-A2CA-FC1482579E99}", "CountersunkHeadAngle", "ExportValue_Hole_DrillType", "{drt}", False, GetType(DrillTypeTranslator))>
        <ExportValue("{C2BC6D67-C4C2-4BD6-A834-CB9BD3AB4ECE}", "Thread", "ExportValue_Hole_DrillType", "{drt}", False, GetType(DrillTypeTranslator))>
        Public Property DrillType As EnumDrillType
            Get
                ' Plain read of the backing field; no validation or change tracking happens on get
                ' or set.
                Return _DrillType
            End Get
            Set(value As EnumDrillType)
                _DrillType = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to SimpleHole until a caller, Update or Copy assigns another value.
        ''' </summary>
        Private _HoleType As EnumHoleType = EnumHoleType.SimpleHole
        ''' <summary>
        ''' Same layout as DrillType, here with the {hot} token and HoleTypeTranslator. Adding an
        ''' export group at class level needs a matching ExportValue line here and on the other
        ''' three enum properties, or that group will lack these values.
        ''' </summary>
        <TestStepValue("{8F85AB9C-B2A6-43EA-BB2E-B06D00B2ED33}", "TestStepValue_Hole_HoleType", "", "", GetType(HoleTypeInfo))>
        <ExportValue("{ECA98A8C-3C9B-4769-9263-4B78182D8D1F}", "DrillPointAngle", "ExportValue_Hole_HoleType", "{hot}", False, GetType(HoleTypeTranslator))>
        <ExportValue("{923BA7F9-044E-4D0D-8270-3165EC40A5B1}", "CenterHoleDepth", "ExportValue_Hole_HoleType", "{hot}", False, GetType(HoleTypeTranslator))>
        <ExportValue("{80E4B257-F9D9-4EF5-A36C-24BD22DC9640}", "CenterHoleDiameter", "ExportValue_Hole_HoleType", "{hot}", False, GetType(HoleTypeTranslator))>
        <ExportValue("{60932636-2E2C-4160-B94B-96B4D60B4B01}", "ThreadDepth", "ExportValue_Hole_HoleType", "{hot}", False, GetType(HoleTypeTranslator))>
        <ExportValue("{B9E6886B-D62F-4190-837B-9EC0680B349A}", "CountersunkHeadDiameter", "ExportValue_Hole_HoleType", "{hot}", False, GetType(HoleTypeTranslator))>
        <ExportValue("{2A541425-41BC-4498-9C80-C9319D898B80}", "CountersunkHeadDepth", "ExportValue_Hole_HoleType", "{hot}", False, GetType(HoleTypeTranslator))>
        <ExportValue("{ADB7EF3B-5540-430E-AF66-8B50387519F6}", "CountersunkHeadAngle", "ExportValue_Hole_HoleType", "{hot}", False, GetType(HoleTypeTranslator))>
        <ExportValue("{5C1C8AA4-3810-4318-BEBD-E3E9CAAFD1B6}", "Thread", "ExportValue_Hole_HoleType", "{hot}", False, GetType(HoleTypeTranslator))>
        Public Property HoleType As EnumHoleType
            Get
                Return _HoleType
            End Get
            Set(value As EnumHoleType)
                _HoleType = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to Distance.
        ''' </summary>
        Private _TerminationType As EnumHoleTerminationType = EnumHoleTerminationType.Distance
        ''' <summary>
        ''' One TestStepValue entry with HoleTerminationTypeInfo, plus one ExportValue per group
        ''' with the {tet} token. The group names must match the ExportType declarations exactly,
        ''' because a mismatch is a different string.
        ''' </summary>
        <TestStepValue("{59546188-0F56-4A95-93F1-AAADEE566759}", "TestStepValue_Hole_TerminationType", "", "", GetType(HoleTerminationTypeInfo))>
        <ExportValue("{23E49E7A-AA77-4966-8108-7E25BFFC546C}", "DrillPointAngle", "ExportValue_Hole_TerminationType", "{tet}", False, GetType(TerminationTypeTranslator))>
        <ExportValue("{8FE9AA0C-A87C-4A9F-A814-4A2FC504E2A2}", "CenterHoleDepth", "ExportValue_Hole_TerminationType", "{tet}", False, GetType(TerminationTypeTranslator))>
        <ExportValue("{15E168F9-3E42-4EEE-9C70-AB0A1F4AA5DE}", "CenterHoleDiameter", "ExportValue_Hole_TerminationType", "{tet}", False, GetType(TerminationTypeTranslator))>
        <ExportValue("{1ED48B9E-7EE7-4B9D-A863-583E2A7B8042}", "ThreadDepth", "ExportValue_Hole_TerminationType", "{tet}", False, GetType(TerminationTypeTranslator))>
        <ExportValue("{6BE580F6-7250-4B5B-A9DB-6946659C2522}", "CountersunkHeadDiameter", "ExportValue_Hole_TerminationType", "{tet}", False, GetType(TerminationTypeTranslator))>
        <ExportValue("{A95E3D23-FDB1-41F5-9FCB-32EDBBA1A3D2}", "CountersunkHeadDepth", "ExportValue_Hole_TerminationType", "{tet}", False, GetType(TerminationTypeTranslator))>
        <ExportValue("{BC55F7AF-6023-4F99-B866-DFC36BA6C492}", "CountersunkHeadAngle", "ExportValue_Hole_TerminationType", "{tet}", False, GetType(TerminationTypeTranslator))>
        <ExportValue("{DB288EA7-9378-4DAA-AAF8-A97449544CDE}", "Thread", "ExportValue_Hole_TerminationType", "{tet}", False, GetType(TerminationTypeTranslator))>
        Public Property TerminationType As EnumHoleTerminationType
            Get
                Return _TerminationType
            End Get
            Set(value As EnumHoleTerminationType)
                _TerminationType = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to Flat.
        ''' </summary>
        Private _DrillPointType As EnumDrillPointType = EnumDrillPointType.Flat
        ''' <summary>
        ''' Exported in all eight groups with the {dpt} token. It is kept separate from
        ''' DrillPointAngle, which has its own value and group.
        ''' </summary>
        <TestStepValue("{2B706117-2640-4630-8AFE-AAD2094BE0CF}", "TestStepValue_Hole_DrillPointType", "", "", GetType(DrillPointTypeInfo))>
        <ExportValue("{A6829712-9B3C-44A5-98F2-8922A68F3C0D}", "DrillPointAngle", "ExportValue_Hole_DrillPointType", "{dpt}", False, GetType(DrillPointTypeTranslator))>
        <ExportValue("{38A2CC14-0FB2-4482-B781-FEE29631A574}", "CenterHoleDepth", "ExportValue_Hole_DrillPointType", "{dpt}", False, GetType(DrillPointTypeTranslator))>
        <ExportValue("{F6DC5A9C-B137-4C55-A227-F48E6CEF05DF}", "CenterHoleDiameter", "ExportValue_Hole_DrillPointType", "{dpt}", False, GetType(DrillPointTypeTranslator))>
        <ExportValue("{351D873E-FCE2-4934-9D2D-E36D71C79D6D}", "ThreadDepth", "ExportValue_Hole_DrillPointType", "{dpt}", False, GetType(DrillPointTypeTranslator))>
        <ExportValue("{742695C9-FA30-4445-83E3-A78975C57A4A}", "CountersunkHeadDiameter", "ExportValue_Hole_DrillPointType", "{dpt}", False, GetType(DrillPointTypeTranslator))>
        <ExportValue("{337F949C-4C4F-4A1E-B8BF-E09B18D02567}", "CountersunkHeadDepth", "ExportValue_Hole_DrillPointType", "{dpt}", False, GetType(DrillPointTypeTranslator))>
        <ExportValue("{2757E6E7-090A-409A-8B16-EE854B758115}", "CountersunkHeadAngle", "ExportValue_Hole_DrillPointType", "{dpt}", False, GetType(DrillPointTypeTranslator))>
        <ExportValue("{CA173C32-64CC-4C10-9AD9-C58153E8C06F}", "Thread", "ExportValue_Hole_DrillPointType", "{dpt}", False, GetType(DrillPointTypeTranslator))>
        Public Property DrillPointType As EnumDrillPointType
            Get
                Return _DrillPointType
            End Get
            Set(value As EnumDrillPointType)
                _DrillPointType = value
            End Set
        End Property

        ''' <summary>
        ''' Starts as an Angle-typed NominalValue with Value set to 0. Update and Copy pass this
        ''' object to CopyTo as the target instead of assigning a new one, so it must hold a
        ''' NominalValue before either runs.
        ''' </summary>
        Private _DrillPointAngle As New NominalValue(EnumDimensionType.Angle) With {.Value = 0}
        ''' <summary>
        ''' Ten entries map member paths of the NominalValue to tokens in the DrillPointAngle group.
        ''' These are the value, the lower and upper deviation, the ISO deviation, the deviation
        ''' type, the deviation precision, the precision, the value type, and the unit sign and
        ''' text. Only some entries name a translator type; the paths are dotted member names inside
        ''' the NominalValue.
        ''' </summary>
        <TestStepValue("{D27F419F-99E9-43A7-B818-76FD9088513C}", "TestStepValue_Hole_DrillPointAngle")>
        <ExportValueComplex("{8E0DB0E6-A1EC-4D2B-872C-4ACACCEF35C8}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle", "Value", "{v}", GetType(NominalValueTranslatorExt))>
        <ExportValueComplex("{9A592ED7-29A6-491D-91DF-D6A27610B2A2}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle_LowerDeviation", "Deviation.LowerDeviation", "{ld}", GetType(DeviationTranslator))>
        <ExportValueComplex("{CAFFCE49-A6A9-41D4-8AD9-ACDCED3073BF}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle_UpperDeviation", "Deviation.UpperDeviation", "{ud}", GetType(DeviationTranslator))>
        <ExportValueComplex("{02D8A7C3-EEB2-4706-8595-F73E9594CDDB}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle_ISO", "Deviation.ISODeviation", "{iso}")>
        <ExportValueComplex("{6615E6A0-E375-48B5-BB9A-F64BEC5FD8D0}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle_DeviationType", "Deviation.DeviationType", "{det}", GetType(DeviationTypeTranslator))>
        <ExportValueComplex("{7D940EF5-C95C-4833-8BC3-2DC48BFF6C3B}", "DrillPointAngle", "ExportValue_Hole_DrillPointAngle_DeviationPrecision", "Deviation.Precision", "{dp}")>
        <ExportValueComplex("{85EC0383-081C-4D6F-A616-29C9C5B2B1A3}", "DrillPointAngle", "ExportValue_Precision", "Precision", "{p}")>
        <ExportValueComplex("{CAA06B85-29CC-4358-B43D-553A4D0F8617}", "DrillPointAngle", "ExportValue_DimensionType", "ValueType", "{vt}", GetType(DimensionTypeTranslator))>
        <ExportValueComplex("{D55B10FD-35B3-4FCC-81CE-B65E0CEFA958}", "DrillPointAngle", "ExportValue_UnitSign", "Unit.Unit", "{us}")>
        <ExportValueComplex("{22EDE99F-6C7B-47EF-8DA7-D31E5D6FCF1B}", "DrillPointAngle", "ExportValue_UnitText", "Unit.Text", "{ut}")>
        Public Property DrillPointAngle As NominalValue
            Get
                ' Returns the stored NominalValue, the same field that Update and Copy target
                ' through CopyTo.
                Return _DrillPointAngle
            End Get
            Set(value As NominalValue)
                _DrillPointAngle = value
            End Set
        End Property

        ''' <summary>
        ''' Fixed to Angle at initialization and exposed read-only, so nothing in this class changes
        ''' it. The class-level DrillPointAngle export group refers to the property by name, so a
        ''' rename must be matched in that attribute.
        ''' </summary>
        Private _DrillPointAngleDimensionClass As CommonTolerances.EnumDimensionClass = CommonTolerances.EnumDimensionClass.Angle
        ''' <summary>
        ''' Named as the fourth argument of the DrillPointAngle ExportType attribute.
        ''' </summary>
        Public ReadOnly Property DrillPointAngleDimensionClass As CommonTolerances.EnumDimensionClass
            Get
                Return _DrillPointAngleDimensionClass
            End Get
        End Property


        ''' <summary>
        ''' Length-typed NominalValue starting at 0, filled by CopyTo in Update and Copy.
        ''' </summary>
        Private _CenterHoleDepth As New NominalValue(EnumDimensionType.Length) With {.Value = 0}
        ''' <summary>
        ''' Same ten-entry layout as DrillPointAngle, bound to the CenterHoleDepth group. Tokens
        ''' such as {v}, {ld} and {ud} repeat across groups, so only the group name tells the
        ''' entries apart.
        ''' </summary>
        <TestStepValue("{090F6072-DD28-4FEE-BE4B-B05B1D9DE9B7}", "TestStepValue_Hole_CenterHoleDepth")>
        <ExportValueComplex("{47443243-9C0E-436E-A39C-9AEDB201D044}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth", "Value", "{v}", GetType(NominalValueTranslatorExt))>
        <ExportValueComplex("{E0DF024A-B40C-46F2-814D-594C834AF923}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth_LowerDeviation", "Deviation.LowerDeviation", "{ld}", GetType(DeviationTranslator))>
        <ExportValueComplex("{157B8BDE-3857-4BA8-9630-DD70013C7ED7}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth_UpperDeviation", "Deviation.UpperDeviation", "{ud}", GetType(DeviationTranslator))>
        <ExportValueComplex("{E30A9E10-50EE-4980-8D74-9DE26C156F2F}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth_ISO", "Deviation.ISODeviation", "{iso}")>
        <ExportValueComplex("{7EDB2044-6CB1-4D7E-B6D1-982B448D6FF9}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth_DeviationType", "Deviation.DeviationType", "{det}", GetType(DeviationTypeTranslator))>
        <ExportValueComplex("{A0717675-7585-453C-8D18-4E68D2527AE8}", "CenterHoleDepth", "ExportValue_Hole_CenterHoleDepth_DeviationPrecision", "Deviation.Precision", "{dp}")>
        <ExportValueComplex("{D38EF5B7-C540-430F-8574-BA9AE0C5985B}", "CenterHoleDepth", "ExportValue_Precision", "Precision", "{p}")>
        <ExportValueComplex("{A322FFAB-4E49-48E0-B527-335333B48E73}", "CenterHoleDepth", "ExportValue_DimensionType", "ValueType", "{vt}", GetType(DimensionTypeTranslator))>
        <ExportValueComplex("{36905DAB-730E-43BD-A78B-374DB33C5EED}", "CenterHoleDepth", "ExportValue_UnitSign", "Unit.Unit", "{us}")>
        <ExportValueComplex("{46EB2C1A-2C70-4380-A9C8-EF09B4CFFD16}", "CenterHoleDepth", "ExportValue_UnitText", "Unit.Text", "{ut}")>
        Public Property CenterHoleDepth As NominalValue
            Get
                Return _CenterHoleDepth
            End Get
            Set(value As NominalValue)
                _CenterHoleDepth = value
            End Set
        End Property

        ''' <summary>
        ''' Length class, fixed and read-only. The CenterHoleDepth export group references this
        ''' property by name.
        ''' </summary>
        Private _CenterHoleDepthDimensionClass As CommonTolerances.EnumDimensionClass = CommonTolerances.EnumDimensionClass.Length
        Public ReadOnly Property CenterHoleDepthDimensionClass As CommonTolerances.EnumDimensionClass
            Get
                Return _CenterHoleDepthDimensionClass
            End Get
        End Property


        ''' <summary>
        ''' Typed as Diameter, while its dimension class below is Length. The value type and the
        ''' dimension class are separate settings and need not agree by name.
        ''' </summary>
        Private _CenterHoleDiameter As New NominalValue(EnumDimensionType.Diameter) With {.Value = 0}
        ''' <summary>
        ''' Ten-entry layout again, bound to the CenterHoleDiameter group, with resource keys
        ''' specific to this dimension for the value and deviation entries.
        ''' </summary>
        <TestStepValue("{C0C0753C-9E21-4C89-92EE-A93580B64330}", "TestStepValue_Hole_CenterHoleDiameter")>
        <ExportValueComplex("{75CFDC01-F19A-4957-A58C-BF91AEF38587}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter", "Value", "{v}", GetType(NominalValueTranslatorExt))>
        <ExportValueComplex("{9FC50386-B7CE-4CAA-A146-AB1336F8C350}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter_LowerDeviation", "Deviation.LowerDeviation", "{ld}", GetType(DeviationTranslator))>
        <ExportValueComplex("{F36C14A0-C8C4-4EE9-BF35-3201B4658522}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter_UpperDeviation", "Deviation.UpperDeviation", "{ud}", GetType(DeviationTranslator))>
        <ExportValueComplex("{9B566596-0359-4917-9279-D974B25797DF}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter_ISO", "Deviation.ISODeviation", "{iso}")>
        <ExportValueComplex("{4FA510BD-0C14-47B7-AD47-29B7ED0C70EF}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter_DeviationType", "Deviation.DeviationType", "{det}", GetType(DeviationTypeTranslator))>
        <ExportValueComplex("{1CEEE56D-D885-439A-AC15-6C96F86EFA7F}", "CenterHoleDiameter", "ExportValue_Hole_CenterHoleDiameter_DeviationPrecision", "Deviation.Precision", "{dp}")>
        <ExportValueComplex("{83943A39-41BB-4D8B-966F-9EEAAE1EFF4B}", "CenterHoleDiameter", "ExportValue_Precision", "Precision", "{p}")>
        <ExportValueComplex("{55C2F414-CD13-4116-B54D-EFA5DEA47794}", "CenterHoleDiameter", "ExportValue_DimensionType", "ValueType", "{vt}", GetType(DimensionTypeTranslator))>
        <ExportValueComplex("{774523C7-5868-4E56-8453-3C5790655608}", "CenterHoleDiameter", "ExportValue_UnitSign", "Unit.Unit", "{us}")>
        <ExportValueComplex("{66EFEB09-7BBE-454C-9945-AAD130185B6E}", "CenterHoleDiameter", "ExportValue_UnitText", "Unit.Text", "{ut}")>
        Public Property CenterHoleDiameter As NominalValue
            Get
                Return _CenterHoleDiameter
            End Get
            Set(value As NominalValue)
                _CenterHoleDiameter = value
            End Set
        End Property

        ''' <summary>
        ''' Length, not Diameter: the dimension class is chosen independently of the NominalValue
        ''' type set above.
        ''' </summary>
        Private _CenterHoleDiameterDimensionClass As CommonTolerances.EnumDimensionClass = CommonTolerances.EnumDimensionClass.Length
        Public ReadOnly Property CenterHoleDiameterDimensionClass As CommonTolerances.EnumDimensionClass
            Get
                Return _CenterHoleDiameterDimensionClass
            End Get
        End Property


        ''' <summary>
        ''' Length-typed NominalValue starting at 0.
        ''' </summary>
        Private _ThreadDepth As New NominalValue(EnumDimensionType.Length) With {.Value = 0}
        ''' <summary>
        ''' Exported in the ThreadDepth group. This value is distinct from the Depth member of
        ''' Thread, which the Thread group exports with the {d} token.
        ''' </summary>
        <TestStepValue("{45E74220-8781-4B34-B508-F52EF421A78F}", "TestStepValue_Hole_ThreadDepth")>
        <ExportValueComplex("{C9276C8A-8684-4DA7-A994-F0ECEEF13A47}", "ThreadDepth", "ExportValue_Hole_ThreadDepth", "Value", "{v}", GetType(NominalValueTranslatorExt))>
        <ExportValueComplex("{F0BEE5B4-B828-4B09-A642-7519FCAFB3DC}", "ThreadDepth", "ExportValue_Hole_ThreadDepth_LowerDeviation", "Deviation.LowerDeviation", "{ld}", GetType(DeviationTranslator))>
        <ExportValueComplex("{4EEB33B2-B37E-4CF7-9D8F-3661B93751E5}", "ThreadDepth", "ExportValue_Hole_ThreadDepth_UpperDeviation", "Deviation.UpperDeviation", "{ud}", GetType(DeviationTranslator))>
        <ExportValueComplex("{998828C3-F015-4AA4-96D6-8BADAF8424BA}", "ThreadDepth", "ExportValue_Hole_ThreadDepth_ISO", "Deviation.ISODeviation", "{iso}")>
        <ExportValueComplex("{E43171BE-6402-44C0-85CB-31D2E8821A45}", "ThreadDepth", "ExportValue_Hole_ThreadDepth_DeviationType", "Deviation.DeviationType", "{det}", GetType(DeviationTypeTranslator))>
        <ExportValueComplex("{F8E163FF-1E32-4689-8A6B-8BF96ABCAD09}", "ThreadDepth", "ExportValue_Hole_ThreadDepth_DeviationPrecision", "Deviation.Precision", "{dp}")>
        <ExportValueComplex("{449333C7-89EB-4443-BF3D-CEC4664EA2AA}", "ThreadDepth", "ExportValue_Precision", "Precision", "{p}")>
        <ExportValueComplex("{6A3E5FEF-FA0E-421D-A8D1-998F92BA63C6}", "ThreadDepth", "ExportValue_DimensionType", "ValueType", "{vt}", GetType(DimensionTypeTranslator))>
        <ExportValueComplex("{27770FEA-BB52-4989-9253-4B582210CC82}", "ThreadDepth", "ExportValue_UnitSign", "Unit.Unit", "{us}")>
        <ExportValueComplex("{0BE2EFCA-90D0-4F39-86A0-DE5ABBC46DD8}", "ThreadDepth", "ExportValue_UnitText", "Unit.Text", "{ut}")>
        Public Property ThreadDepth As NominalValue
            Get
                Return _ThreadDepth
            End Get
            Set(value As NominalValue)
                _ThreadDepth = value
            End Set
        End Property

        ''' <summary>
        ''' Length class. The ThreadDepth export group references it by name.
        ''' </summary>
        Private _ThreadDepthDimensionClass As CommonTolerances.EnumDimensionClass = CommonTolerances.EnumDimensionClass.Length
        Public ReadOnly Property ThreadDepthDimensionClass As CommonTolerances.EnumDimensionClass
            Get
                Return _ThreadDepthDimensionClass
            End Get
        End Property


        ''' <summary>
        ''' Diameter-typed NominalValue starting at 0, like CenterHoleDiameter.
        ''' </summary>
        Private _CountersunkHeadDiameter As New NominalValue(EnumDimensionType.Diameter) With {.Value = 0}
        ''' <summary>
        ''' Same ten-entry layout, bound to the CountersunkHeadDiameter group.
        ''' </summary>
        <TestStepValue("{DEAB4710-DFBC-4C82-BE52-78CE9E4AAEB7}", "TestStepValue_Hole_CountersunkHeadDiameter")>
        <ExportValueComplex("{5E7E2C61-6131-4A77-A9F2-911C6AFB6977}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter", "Value", "{v}", GetType(NominalValueTranslatorExt))>
        <ExportValueComplex("{116E0BC1-EF05-42A1-9B24-567CEC55EBEA}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter_LowerDeviation", "Deviation.LowerDeviation", "{ld}", GetType(DeviationTranslator))>
        <ExportValueComplex("{E6ACFC5D-422C-4760-919A-08A2D86A2B25}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter_UpperDeviation", "Deviation.UpperDeviation", "{ud}", GetType(DeviationTranslator))>
        <ExportValueComplex("{091C1F20-D5CF-454E-A9B7-80290A7D0D07}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter_ISO", "Deviation.ISODeviation", "{iso}")>
        <ExportValueComplex("{4C6920A5-89DE-432B-8A21-4C0BDB5F5667}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter_DeviationType", "Deviation.DeviationType", "{det}", GetType(DeviationTypeTranslator))>
        <ExportValueComplex("{ADD24208-9328-4258-A75B-DEC11A89D8AC}", "CountersunkHeadDiameter", "ExportValue_Hole_CountersunkHeadDiameter_DeviationPrecision", "Deviation.Precision", "{dp}")>
        <ExportValueComplex("{84EF9C5E-C74C-4C71-AE7E-3C2185669639}", "CountersunkHeadDiameter", "ExportValue_Precision", "Precision", "{p}")>
        <ExportValueComplex("{9D0B1B91-E106-4F01-9449-03C364F8C626}", "CountersunkHeadDiameter", "ExportValue_DimensionType", "ValueType", "{vt}", GetType(DimensionTypeTranslator))>
        <ExportValueComplex("{AFE62D89-172F-460B-BBF7-BAA10E66D9DE}", "CountersunkHeadDiameter", "ExportValue_UnitSign", "Unit.Unit", "{us}")>
        <ExportValueComplex("{8562E1F6-5812-411F-99C8-5CF5AAED56AF}", "CountersunkHeadDiameter", "ExportValue_UnitText", "Unit.Text", "{ut}")>
        Public Property CountersunkHeadDiameter As NominalValue
            Get
                Return _CountersunkHeadDiameter
            End Get
            Set(value As NominalValue)
                _CountersunkHeadDiameter = value
            End Set
        End Property

        ''' <summary>
        ''' Length class for this diameter, matching the pattern used for CenterHoleDiameter.
        ''' </summary>
        Private _CountersunkHeadDiameterDimensionClass As CommonTolerances.EnumDimensionClass = CommonTolerances.EnumDimensionClass.Length
        Public ReadOnly Property CountersunkHeadDiameterDimensionClass As CommonTolerances.EnumDimensionClass
            Get
                Return _CountersunkHeadDiameterDimensionClass
            End Get
        End Property

        ''' <summary>
        ''' Length-typed NominalValue starting at 0.
        ''' </summary>
        Private _CountersunkHeadDepth As New NominalValue(EnumDimensionType.Length) With {.Value = 0}
        ''' <summary>
        ''' Same ten-entry layout, bound to the CountersunkHeadDepth group.
        ''' </summary>
        <TestStepValue("{D75BA544-E0C0-420F-8AE1-A83D8D1B4B9C}", "TestStepValue_Hole_CountersunkHeadDepth")>
        <ExportValueComplex("{96296A31-721D-4E2D-BBEF-A08B41FFD5AE}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth", "Value", "{v}", GetType(NominalValueTranslatorExt))>
        <ExportValueComplex("{E794313A-0543-469A-BB53-04F3D280B9FE}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth_LowerDeviation", "Deviation.LowerDeviation", "{ld}", GetType(DeviationTranslator))>
        <ExportValueComplex("{66EBA7FF-DF5D-4495-9717-E1EE99ED1730}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth_UpperDeviation", "Deviation.UpperDeviation", "{ud}", GetType(DeviationTranslator))>
        <ExportValueComplex("{20088EFB-05F4-4C3F-98DE-DFEF41D5D3B1}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth_ISO", "Deviation.ISODeviation", "{iso}")>
        <ExportValueComplex("{D4BD26C7-9C73-435C-AFFD-4A05C5B11BC0}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth_DeviationType", "Deviation.DeviationType", "{det}", GetType(DeviationTypeTranslator))>
        <ExportValueComplex("{E114517D-9752-4AB4-97C4-7907FC383669}", "CountersunkHeadDepth", "ExportValue_Hole_CountersunkHeadDepth_DeviationPrecision", "Deviation.Precision", "{dp}")>
        <ExportValueComplex("{007FF309-0484-4E83-B62D-000874CF7609}", "CountersunkHeadDepth", "ExportValue_Precision", "Precision", "{p}")>
        <ExportValueComplex("{AEE5D790-ECBA-4E55-84DB-FF13D85E3336}", "CountersunkHeadDepth", "ExportValue_DimensionType", "ValueType", "{vt}", GetType(DimensionTypeTranslator))>
        <ExportValueComplex("{8A2DC9DA-C9FA-4EB1-81C3-69EC499841C3}", "CountersunkHeadDepth", "ExportValue_UnitSign", "Unit.Unit", "{us}")>
        <ExportValueComplex("{0556AF00-C6E9-48F0-B4EC-3D45780CF8A6}", "CountersunkHeadDepth", "ExportValue_UnitText", "Unit.Text", "{ut}")>
        Public Property CountersunkHeadDepth As NominalValue
            Get
                Return _CountersunkHeadDepth
            End Get
            Set(value As NominalValue)
                _CountersunkHeadDepth = value
            End Set
        End Property

        ''' <summary>
        ''' Length class. The CountersunkHeadDepth export group references it by name.
        ''' </summary>
        Private _CountersunkHeadDepthDimensionClass As CommonTolerances.EnumDimensionClass = CommonTolerances.EnumDimensionClass.Length
        Public ReadOnly Property CountersunkHeadDepthDimensionClass As CommonTolerances.EnumDimensionClass
            Get
                Return _CountersunkHeadDepthDimensionClass
            End Get
        End Property

        ''' <summary>
        ''' Angle-typed NominalValue starting at 0, the second angular dimension besides
        ''' DrillPointAngle.
        ''' </summary>
        Private _CountersunkHeadAngle As New NominalValue(EnumDimensionType.Angle) With {.Value = 0}
        ''' <summary>
        ''' Ten entries bound to the CountersunkHeadAngle group. The shared Precision, DimensionType
        ''' and Unit resource keys are the same ones the other dimension groups use.
        ''' </summary>
        <TestStepValue("{277F7797-85B6-4D80-A7E0-A93EF3634163}", "TestStepValue_Hole_CountersunkHeadAngle")>
        <ExportValueComplex("{89EE58ED-CE05-4433-879D-44B705F40DDA}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle", "Value", "{v}", GetType(NominalValueTranslatorExt))>
        <ExportValueComplex("{FD088A8A-5D68-43C6-B4F0-921EAF61F7B7}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle_LowerDeviation", "Deviation.LowerDeviation", "{ld}", GetType(DeviationTranslator))>
        <ExportValueComplex("{13CA4155-C706-4614-8DF0-8E35DEAE0E2B}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle_UpperDeviation", "Deviation.UpperDeviation", "{up}", GetType(DeviationTranslator))>
        <ExportValueComplex("{B515F445-BB38-44F3-8544-1D4203AA9591}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle_ISO", "Deviation.ISODeviation", "{iso}")>
        <ExportValueComplex("{43117D72-611E-4AB6-8C76-69F983720333}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle_DeviationType", "Deviation.DeviationType", "{det}", GetType(DeviationTypeTranslator))>
        <ExportValueComplex("{4D7EF1B7-0C78-4F45-983D-7D70AD90AD35}", "CountersunkHeadAngle", "ExportValue_Hole_CountersunkHeadAngle_DeviationPrecision", "Deviation.Precision", "{dp}")>
        <ExportValueComplex("{F8128F56-BA33-49C3-A5A1-DA609F8BFFA6}", "CountersunkHeadAngle", "ExportValue_Precision", "Precision", "{p}")>
        <ExportValueComplex("{26FB754D-EACE-4724-A39D-1D324FFA9444}", "CountersunkHeadAngle", "ExportValue_DimensionType", "ValueType", "{vt}", GetType(DimensionTypeTranslator))>
        <ExportValueComplex("{410C106F-6E7C-4741-8AB7-42ACD73619CC}", "CountersunkHeadAngle", "ExportValue_UnitSign", "Unit.Unit", "{us}")>
        <ExportValueComplex("{D52B7D29-CA2E-446F-8838-F98F9A41C53C}", "CountersunkHeadAngle", "ExportValue_UnitText", "Unit.Text", "{ut}")>
        Public Property CountersunkHeadAngle As NominalValue
            Get
                Return _CountersunkHeadAngle
            End Get
            Set(value As NominalValue)
                _CountersunkHeadAngle = value
            End Set
        End Property

        ''' <summary>
        ''' Angle class, the same as DrillPointAngle. The CountersunkHeadAngle export group
        ''' references it by name.
        ''' </summary>
        Private _CountersunkHeadAngleDimensionClass As CommonTolerances.EnumDimensionClass = CommonTolerances.EnumDimensionClass.Angle
        Public ReadOnly Property CountersunkHeadAngleDimensionClass As CommonTolerances.EnumDimensionClass
            Get
                Return _CountersunkHeadAngleDimensionClass
            End Get
        End Property

        ''' <summary>
        ''' Carries no attributes, so it is neither a registered test-step value nor exported. It is
        ''' Nothing until assigned, and Update sets it back to Nothing when the source has none.
        ''' </summary>
        Private _FastenerData As FastenerData
        Public Property FastenerData As FastenerData
            Get
                Return _FastenerData
            End Get
            Set(value As FastenerData)
                _FastenerData = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing until assigned. The Thread export entries read members of this object, so their
        ''' output depends on it being set.
        ''' </summary>
        Private _Thread As Thread
        ''' <summary>
        ''' Six entries expose the size, pitch, name, class, depth and runout of the Thread object
        ''' in the Thread group. Unlike the dimension groups, there are no deviation, precision or
        ''' unit paths here.
        ''' </summary>
        <ExportValueComplex("{4FA57219-454D-4FC7-A994-85FA20C26901}", "Thread", "ExportValue_ThreadSize", "Size", "{ts}")>
        <ExportValueComplex("{A81DD2F3-F270-4CB2-8DCF-E150D117629F}", "Thread", "ExportValue_ThreadTPIPitch", "TPIPitch", "{tpi}")>
        <ExportValueComplex("{C8BEE98C-7698-4C88-BB2F-1A5EA839F39A}", "Thread", "ExportValue_ThreadName", "Name", "{tn}")>
        <ExportValueComplex("{AF2091BE-8C49-4AA4-9D4F-8556C858EC79}", "Thread", "ExportValue_ThreadClass", "ThreadClass", "{tc}")>
        <ExportValueComplex("{7CAB1D11-9055-47CC-8B9F-F2A6DBC5E9DD}", "Thread", "ExportValue_ThreadDepth", "Depth", "{d}")>
        <ExportValueComplex("{13B895C8-1E6D-4BB6-B992-72C82BBE0879}", "Thread", "ExportValue_ThreadRunout", "Runout", "{ro}")>
        Public Property Thread As Thread
            Get
                Return _Thread
            End Get
            Set(value As Thread)
                _Thread = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to Other. It is exported in the Thread group under {vt}, the same token the
        ''' dimension groups use for their ValueType path, which gives the Thread group a value type
        ''' without a NominalValue.
        ''' </summary>
        Private _ThreadDimensionType As EnumDimensionType = EnumDimensionType.Other
        <ExportValue("{B13B195A-23A6-423E-8CAC-EDE70189161A}", "Thread", "ExportValue_DimensionType", "{vt}", GetType(DimensionTypeTranslator))>
        Public Property ThreadDimensionType As EnumDimensionType
            Get
                Return _ThreadDimensionType
            End Get
            Set(value As EnumDimensionType)
                _ThreadDimensionType = value
            End Set
        End Property

        ''' <summary>
        ''' A string with no initializer, so Nothing until set. It is registered as a test-step
        ''' value with ThreadTypeInfo but has no export attribute; the Thread group exports
        ''' Thread.ThreadClass instead.
        ''' </summary>
        Private _ThreadClass As String
        <TestStepValue("{1D6539D9-3C75-48B7-88EF-3BDD29673A2F}", "TestStepValue_Hole_ThreadClass", "", "", GetType(ThreadTypeInfo))>
        Public Property ThreadClass As String
            Get
                Return _ThreadClass
            End Get
            Set(value As String)
                _ThreadClass = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing until set. It is registered as a test-step value, while export reads the Size
        ''' member of Thread rather than this string.
        ''' </summary>
        Private _ThreadSize As String
        <TestStepValue("{DC80905B-360E-4797-AB05-D9757E01F2F3}", "TestStepValue_Hole_Thread")>
        Public Property ThreadSize As String
            Get
                Return _ThreadSize
            End Get
            Set(value As String)
                _ThreadSize = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to No. It is registered with ThreadFullDepthTypeInfo and has no export
        ''' attribute.
        ''' </summary>
        Private _ThreadFullDepth As EnumThreadFullDepthType = EnumThreadFullDepthType.No
        <TestStepValue("{31CD5873-BCB1-47F2-985F-BBC47B445142}", "TestStepValue_Hole_ThreadFullDepth", "", "", GetType(ThreadFullDepthTypeInfo))>
        Public Property ThreadFullDepth As EnumThreadFullDepthType
            Get
                Return _ThreadFullDepth
            End Get
            Set(value As EnumThreadFullDepthType)
                _ThreadFullDepth = value
            End Set
        End Property

        ''' <summary>
        ''' Field initializers run before this body, so every NominalValue and enum already holds
        ''' its default here.
        ''' </summary>
        Public Sub New()
            ' The inherited DimensionClass is set to Undefined. Each toleranced value instead has
            ' its own read-only class property above.
            DimensionClass = CommonTolerances.EnumDimensionClass.Undefined
        End Sub

        ''' <summary>
        ''' Overwrites this step's hole settings from another step. CType throws
        ''' InvalidCastException when the source is not a TestStepHole, and a Nothing source makes
        ''' the member reads fail.
        ''' </summary>
        Public Overrides Sub Update(sourceTestStep As TestStepBase)
            With CType(sourceTestStep, TestStepHole)
                ' The enum kinds are copied by assignment first; order among these lines does not
                ' matter because none depends on another.
                DrillType = .DrillType
                HoleType = .HoleType
                TerminationType = .TerminationType
                DrillPointType = .DrillPointType
                ' Each source value's CopyTo receives this step's own NominalValue as its target,
                ' instead of this step taking the source's property. Both objects must therefore
                ' be set.
                .DrillPointAngle.CopyTo(DrillPointAngle)
                .CenterHoleDepth.CopyTo(CenterHoleDepth)
                .CenterHoleDiameter.CopyTo(CenterHoleDiameter)
                .ThreadDepth.CopyTo(ThreadDepth)
                .CountersunkHeadDiameter.CopyTo(CountersunkHeadDiameter)
                .CountersunkHeadDepth.CopyTo(CountersunkHeadDepth)
                .CountersunkHeadAngle.CopyTo(CountersunkHeadAngle)
                ' FastenerData is rebuilt from the source's Fastener and FitType instead of taking
                ' the source object itself. A source without fastener data clears this step's.
                If .FastenerData IsNot Nothing Then
                    FastenerData = New FastenerData(.FastenerData.Fastener, .FastenerData.FitType)
                Else
                    FastenerData = Nothing
                End If
                ' Thread is assigned directly, without the rebuild used for FastenerData.
                ' ThreadClass, ThreadSize, ThreadFullDepth and ThreadDimensionType are not touched
                ' by this method.
                Thread = .Thread
            End With
        End Sub

        ''' <summary>
        ''' Builds a new TestStepHole and fills it from this one. The result is typed as the base
        ''' class, so callers cast it back when they need the hole members.
        ''' </summary>
        Public Overrides Function Copy() As TestStepBase
            Dim t As New TestStepHole
            ' The Copy overload that takes a target handles the inherited members first; the
            ' hole-specific members follow.
            Me.Copy(t)
            t.DrillType = DrillType
            t.HoleType = HoleType
            t.TerminationType = TerminationType
            ' These three thread strings and the enum are copied here, though Update does not copy
            ' them, so the two methods are not interchangeable.
            t.ThreadClass = ThreadClass
            t.ThreadSize = ThreadSize
            t.ThreadFullDepth = ThreadFullDepth
            t.DrillPointType = DrillPointType
            ' The new step's NominalValues come from its own field initializers, so each CopyTo
            ' here targets a freshly created object.
            Me.DrillPointAngle.CopyTo(t.DrillPointAngle)
            Me.CenterHoleDepth.CopyTo(t.CenterHoleDepth)
            Me.CenterHoleDiameter.CopyTo(t.CenterHoleDiameter)
            Me.ThreadDepth.CopyTo(t.ThreadDepth)
            Me.CountersunkHeadDiameter.CopyTo(t.CountersunkHeadDiameter)
            Me.CountersunkHeadDepth.CopyTo(t.CountersunkHeadDepth)
            Me.CountersunkHeadAngle.CopyTo(t.CountersunkHeadAngle)
            ' Without fastener data the new step keeps its field default, Nothing, so no Else
            ' branch is needed here.
            If FastenerData IsNot Nothing Then
                t.FastenerData = New FastenerData(FastenerData.Fastener, FastenerData.FitType)
            End If
            ' Assigned directly, as in Update. ThreadDimensionType is not copied, so the new step
            ' keeps Other.
            t.Thread = Thread
            Return t
        End Function

        ''' <summary>
        ''' Shows the step as its number, followed by the name when one is set.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sName As String = Number
            ' Example: Number 12 and Name "Bore" give "12 - Bore". An empty Name gives just "12",
            ' and because a Nothing string equals "" in Visual Basic, a missing name also yields
            ' only the number.
            If Name <> "" Then sName &= " - " & Name
            Return sName
        End Function

    End Class

End Namespace
