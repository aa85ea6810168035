using System;
using System.Collections.Generic;
using System.Linq;
using Talratra.Testplan.Common.Properties;

namespace Talratra.Testplan.Common.TestStep
{
	/// <summary>
	/// TestStep type info.
	/// </summary>
	public class TestStepTypeInfo : IEnumTypeInfo
	{
		/// <summary>
		/// Built lazily on first GetList call and then shared by all callers, so mutating the
		/// returned list changes it for everyone.
		/// </summary>
		private static List<TestStepTypeInfo> _typeList;

		/// <summary>
		/// Initializes a new instance of the <see cref="TestStepTypeInfo"/> class.
		/// </summary>
		/// <param name="displayName">The display name.</param>
		/// <param name="testStepType">Type of the test step.</param>
		public TestStepTypeInfo(string displayName, EnumTestStepType testStepType)
		{
			this.DisplayName = displayName;
			this.TestStepType = testStepType;
		}

		/// <summary>
		/// Gets the id.
		/// </summary>
		public int Id { get; private set; }

		/// <summary>
		/// Gets the display name.
		/// </summary>
		public string DisplayName { get; private set; }

		/// <summary>
		/// Gets the step type.
		/// </summary>
		public EnumTestStepType TestStepType { get; private set; }

		/// <summary>
		/// Converts to string.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			return this.DisplayName;
		}

		/// <summary>
		/// Gets the list of step types.
		/// </summary>
		/// <returns></returns>
		public static List<TestStepTypeInfo> GetList()
		{
			// The lazy build has no lock; two threads arriving at once may each build a list, and
			// the last assignment wins.
			if (_typeList == null)
			{
				// Order here is the order shown to users. Display names are read from resources
				// once, so a later culture change is not reflected.
				_typeList = new List<TestStepTypeInfo>();
				_typeList.Add(new TestStepTypeInfo(Resources.TestStepType_Chamfer, EnumTestStepType.Chamfer));
				_typeList.Add(new TestStepTypeInfo(Resources.TestStepType_Dimension, EnumTestStepType.Dimension));
				_typeList.Add(new TestStepTypeInfo(Resources.TestStepType_GeometricTolerance, EnumTestStepType.GeometricTolerance));
				_typeList.Add(new TestStepTypeInfo(Resources.TestStepType_SurfaceSymbol, EnumTestStepType.Surface));
				_typeList.Add(new TestStepTypeInfo(Resources.TestStepType_Hole, EnumTestStepType.Hole));
				_typeList.Add(new TestStepTypeInfo(Resources.TestStepType_Value, EnumTestStepType.Value));
				_typeList.Add(new TestStepTypeInfo(Resources.TestStepType_Text, EnumTestStepType.Text));
				_typeList.Add(new TestStepTypeInfo(Resources.TestStepType_HoleSimple, EnumTestStepType.HoleSimple));
			}
			return _typeList;
		}

		/// <summary>
		/// Gets the test step type with the test step type key.
		/// </summary>
		/// <param name="testStepType">Type of the test step.</param>
		/// <returns></returns>
		public static TestStepTypeInfo GetByType(EnumTestStepType testStepType)
		{
			// Returns null for a step type that has no entry in the list.
			return GetList().FirstOrDefault<TestStepTypeInfo>(t => t.TestStepType == testStepType);
		}
	}
}
