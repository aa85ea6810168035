/*
 * Models a surface or roughness test step holding a surface type, a process note, a machine
 * allowance, four roughness strings and a direction. The class declares three export types,
 * "Roughness1", "Roughness2" and "Surface", and each property carries one ExportValue attribute
 * for each export type it appears in, matched by the attribute's second argument. Update pulls
 * these fields from another surface step, Copy builds a fresh step carrying them, and ToString
 * labels the step by Number and Name.
 */
using System;
using Talratra.Testplan.Common.Export.Attributes;
using Talratra.Testplan.Common.Export.Translators;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.TestStep
{
	/// <summary>
	/// The first argument of each ExportType is the key that the ExportValue attributes below refer
	/// to; the class is registered under all three keys.
	/// </summary>
	[ExportType("Roughness1", "ExportType_Surface_Roughness1", "{8B4CEBF2-BD23-4E9C-98E7-81BACCBC045E}")]
	[ExportType("Roughness2", "ExportType_Surface_Roughness2", "{0041A682-7F8D-4D14-B577-AA6005894E6B}")]
	[ExportType("Surface", "ExportType_Surface", "")]
	public class TestStepSurface : TestStepBase
	{
		/// <summary>
		/// Gets the step type.
		/// </summary>
		[ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", nameof(Resources.ExportValue_TestStepType), "{tt}", nameof(TestStepType), typeof(TestStepTypeTranslator))]
		public override EnumTestStepType TestStepType => EnumTestStepType.Surface;

		/// <summary>
		/// Gets or sets type
		/// </summary>
		[ExportValue("{F04FDB18-DD5C-482F-8A49-2347C56A7D7F}", "Roughness1", nameof(Resources.ExportValue_Surface_SurfaceType), "{st}", nameof(SurfaceType), typeof(SurfaceTypeTranslator))]
		[ExportValue("{D49760BB-BE73-4E71-B10C-BD68ABB79059}", "Roughness2", nameof(Resources.ExportValue_Surface_SurfaceType), "{st}", nameof(SurfaceType), typeof(SurfaceTypeTranslator))]
		[ExportValue("{59318A2C-031F-4B75-A1E4-10A2B200359C}", "Surface", nameof(Resources.ExportValue_Surface_SurfaceType), "{st}", nameof(SurfaceType), typeof(SurfaceTypeTranslator))]
		public EnumSurfaceType SurfaceType { get; set; } = EnumSurfaceType.Default;

		/// <summary>
		/// Process note and machine allowance pass no translator type, unlike SurfaceType,
		/// Direction and DimensionType.
		/// </summary>
		[ExportValue("{6822423A-B000-40F2-B0CE-66070B6A2A42}", "Roughness1", nameof(Resources.ExportValue_Surface_ProcessNote), "{pn}", nameof(ProcessNote))]
		[ExportValue("{DD8056F7-EDA3-4B78-BD65-C3DB4E06E83C}", "Roughness2", nameof(Resources.ExportValue_Surface_ProcessNote), "{pn}", nameof(ProcessNote))]
		[ExportValue("{138DA17F-C88C-4CDE-85D2-E6F61827E306}", "Surface", nameof(Resources.ExportValue_Surface_ProcessNote), "{pn}", nameof(ProcessNote))]
		public string ProcessNote { get; set; }

		[ExportValue("{415F4F29-2A0C-4D5C-BA63-A3442D445DA8}", "Roughness1", nameof(Resources.ExportValue_Surface_MachineAllowance), "{ma}", nameof(MachineAllowance))]
		[ExportValue("{F1447E8E-398F-4284-BB80-0585E8660B66}", "Roughness2", nameof(Resources.ExportValue_Surface_MachineAllowance), "{ma}", nameof(MachineAllowance))]
		[ExportValue("{4F33BCED-A9F7-4A3B-B374-9CDA96D6AFCB}", "Surface", nameof(Resources.ExportValue_Surface_MachineAllowance), "{ma}", nameof(MachineAllowance))]
		public string MachineAllowance { get; set; }

		/// <summary>
		/// In the Roughness1 export this value is labelled "Roughness" and passes the extra
		/// arguments false, null and true; in the Surface export it keeps the name "Roughness1".
		/// There is no Roughness2 attribute on this property.
		/// </summary>
		[ExportValue("{97BE88F2-EAB7-4549-8F28-8A9E44E27531}", "Roughness1", nameof(Resources.ExportValue_Surface_RoughnessValue1), "{r1}", "Roughness", false, null, true)]
		[ExportValue("{48B81BE8-EA10-499C-B7A3-C97D6FACDB23}", "Surface", nameof(Resources.ExportValue_Surface_RoughnessValue1), "{r1}", "Roughness1")]
		public string RoughnessValue1 { get; set; }

		/// <summary>
		/// This mirrors RoughnessValue1: Roughness2 lists it as "Roughness" and it has no
		/// Roughness1 entry, so each of the two roughness export types has exactly one property
		/// tagged with the name "Roughness".
		/// </summary>
		[ExportValue("{E9812474-31B2-4177-B8BB-0784756F88F4}", "Roughness2", nameof(Resources.ExportValue_Surface_RoughnessValue2), "{r2}", "Roughness", false, null, true)]
		[ExportValue("{87358BEA-47DB-49F3-88F3-7B505974F50A}", "Surface", nameof(Resources.ExportValue_Surface_RoughnessValue2), "{r2}", "Roughness2")]
		public string RoughnessValue2 { get; set; }

		/// <summary>
		/// Values three and four appear in all three export types, but only their Roughness1 and
		/// Roughness2 entries pass the extra false argument.
		/// </summary>
		[ExportValue("{D18CFBE9-427D-4843-AF15-5A2C847B7F93}", "Roughness1", nameof(Resources.ExportValue_Surface_RoughnessValue3), "{r3}", "Roughness3", false)]
		[ExportValue("{A9BE4D19-7ECC-4DFB-A774-0A76E41EBD05}", "Roughness2", nameof(Resources.ExportValue_Surface_RoughnessValue3), "{r3}", "Roughness3", false)]
		[ExportValue("{6276AC58-E993-4E14-BF0B-5EC527461464}", "Surface", nameof(Resources.ExportValue_Surface_RoughnessValue3), "{r3}", "Roughness3")]
		public string RoughnessValue3 { get; set; }

		[ExportValue("{071FC0BC-D11A-408F-A597-EE51D58A2820}", "Roughness1", nameof(Resources.ExportValue_Surface_RoughnessValue4), "{r4}", "Roughness4", false)]
		[ExportValue("{B2485B27-B6E4-4AB1-81D8-02DC5CC161BE}", "Roughness2", nameof(Resources.ExportValue_Surface_RoughnessValue4), "{r4}", "Roughness4", false)]
		[ExportValue("{1F53FB86-B621-43D4-BCFD-88FB205D367E}", "Surface", nameof(Resources.ExportValue_Surface_RoughnessValue4), "{r4}", "Roughness4")]
		public string RoughnessValue4 { get; set; }

		[ExportValue("{373C2C3B-59FA-42B6-BD8C-EE2298FF16C9}", "Roughness1", nameof(Resources.ExportValue_Surface_Direction), "{di}", nameof(Direction), typeof(SurfaceDirectionTranslator))]
		[ExportValue("{388C8B3F-D679-45FA-B8EA-4B709839FA57}", "Roughness2", nameof(Resources.ExportValue_Surface_Direction), "{di}", nameof(Direction), typeof(SurfaceDirectionTranslator))]
		[ExportValue("{271DB17D-EBEA-4349-977C-D4C6369130D1}", "Surface", nameof(Resources.ExportValue_Surface_Direction), "{di}", nameof(Direction), typeof(SurfaceDirectionTranslator))]
		public EnumSurfaceDirection Direction { get; set; }

		/// <summary>
		/// An expression-bodied constant Other in every export type; there is no setter, and Update
		/// and Copy skip it.
		/// </summary>
		[ExportValue("{601C8EC6-47C7-4C44-AAFF-C3C3904932E1}", "Roughness1", nameof(Resources.ExportValue_Surface_DimensionType), "{dt}", nameof(DimensionType), typeof(DimensionTypeTranslator))]
		[ExportValue("{47C3424A-781C-425C-9828-A890AB2C1F85}", "Roughness2", nameof(Resources.ExportValue_Surface_DimensionType), "{dt}", nameof(DimensionType), typeof(DimensionTypeTranslator))]
		[ExportValue("{2BCD52F5-17A2-4966-BCDC-63A8FA5A7526}", "Surface", nameof(Resources.ExportValue_Surface_DimensionType), "{dt}", nameof(DimensionType), typeof(DimensionTypeTranslator))]
		public EnumDimensionType DimensionType => EnumDimensionType.Other;

		#region TestStepBase overrides

		/// <summary>
		/// Updates the specified source test step.
		/// </summary>
		/// <param name="sourceTestStep">The source test step.</param>
		public override void Update(TestStepBase sourceTestStep)
		{
			// Callers must pass a TestStepSurface. For any other step type the as-cast yields
			// null, and reading source.SurfaceType throws after Text has already been overwritten.
			var source = sourceTestStep as TestStepSurface;

			Text = sourceTestStep.Text;

			// Every settable surface field is copied; Number and Name are not assigned here.
			SurfaceType = source.SurfaceType;
			ProcessNote = source.ProcessNote;
			MachineAllowance = source.MachineAllowance;
			RoughnessValue1 = source.RoughnessValue1;
			RoughnessValue2 = source.RoughnessValue2;
			RoughnessValue3 = source.RoughnessValue3;
			RoughnessValue4 = source.RoughnessValue4;
			Direction = source.Direction;
		}

		/// <summary>
		/// Copies this instance.
		/// </summary>
		/// <returns></returns>
		public override TestStepBase Copy()
		{
			var item = new TestStepSurface();
			// The base Copy overload runs before the surface fields are set, so these assignments
			// are the final values on the new item.
			Copy(item);
			item.SurfaceType = this.SurfaceType;
			item.ProcessNote = this.ProcessNote;
			item.MachineAllowance = this.MachineAllowance;
			item.RoughnessValue1 = this.RoughnessValue1;
			item.RoughnessValue2 = this.RoughnessValue2;
			item.RoughnessValue3 = this.RoughnessValue3;
			item.RoughnessValue4 = this.RoughnessValue4;
			item.Direction = this.Direction;
			return item;
		}

		/// <summary>
		/// Convert to string.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			// This uses the same label rule as the other step types: Number 12 with Name "Ra"
			// gives "12 - Ra", and an empty Name gives "12".
			var text = Number.ToString();
			if (!string.IsNullOrEmpty(this.Name))
			{
				text += " - " + this.Name;
			}
			return text;
		}
		#endregion
	}
}
