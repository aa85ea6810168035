/*
 * Pairs each test step type with a display name read from the resources and keeps the pairs in one
 * static list, built on the first GetList call. Later GetList and GetByType calls reuse that same
 * list instance, so the resource strings are read only once and every caller shares the list.
 */
using System;
using System.Collections.Generic;
using EnumTestStepType=Talratra.Testplan.Common.TestStep.EnumTestStepType;
using Resources=Talratra.Testplan.Common.Properties.Resources;
using Talratra.Standards;
using Talratra.Testplan.Common.TestStep;
using System.Linq;

namespace Talratra.Testplan.Common.TestStep
{
    public class TestStepTypeInfo : IEnumTypeInfo
    {
        private static List<TestStepTypeInfo> _typeList;

        /// <summary>
        /// Initializes a new instance of type TestStepTypeInfo
        /// </summary>
        /// <param name="displayName"></param>
        /// <param name="testStepType"></param>
        public TestStepTypeInfo(string displayName, EnumTestStepType testStepType)
        {
            this.DisplayName = displayName;
            this.TestStepType = testStepType;
        }

        public int Id { get; private set; }

        public string DisplayName { get; private set; }

        public EnumTestStepType TestStepType { get; private set; }

        /// <summary>
        /// String representation
        /// </summary>
        /// <returns>Display name</returns>
        public override string ToString()
        {
            return this.DisplayName;
        }

        /// <summary>
        /// Creates a list of all types
        /// </summary>
        /// <returns></returns>
        public static List<TestStepTypeInfo> GetList()
        {
            // The list is filled only while the field is still null, so the eight entries are
            // created once; the order of the Add calls is the order callers see, from Chamfer
            // first to HoleSimple last.
            if (TestStepTypeInfo._typeList == null)
            {
                TestStepTypeInfo._typeList = new List<TestStepTypeInfo>();
                TestStepTypeInfo._typeList.Add(new TestStepTypeInfo(Resources.TestStepType_Chamfer, EnumTestStepType.Chamfer));
                TestStepTypeInfo._typeList.Add(new TestStepTypeInfo(Resources.TestStepType_Dimension, EnumTestStepType.Dimension));
                TestStepTypeInfo._typeList.Add(new TestStepTypeInfo(Resources.TestStepType_GeometricTolerance, EnumTestStepType.GeometricTolerance));
                TestStepTypeInfo._typeList.Add(new TestStepTypeInfo(Resources.TestStepType_SurfaceSymbol, EnumTestStepType.Surface));
                TestStepTypeInfo._typeList.Add(new TestStepTypeInfo(Resources.TestStepType_Hole, EnumTestStepType.Hole));
                TestStepTypeInfo._typeList.Add(new TestStepTypeInfo(Resources.TestStepType_Value, EnumTestStepType.Value));
                TestStepTypeInfo._typeList.Add(new TestStepTypeInfo(Resources.TestStepType_Text, EnumTestStepType.Text));
                TestStepTypeInfo._typeList.Add(new TestStepTypeInfo(Resources.TestStepType_HoleSimple, EnumTestStepType.HoleSimple));
            }

            return TestStepTypeInfo._typeList;
        }

        /// <summary>
        /// Scans the cached list for the first entry with the given type; FirstOrDefault returns
        /// null when no entry matches, so callers must handle a type that is not among the eight
        /// listed.
        /// </summary>
        public static TestStepTypeInfo GetByType(EnumTestStepType testStepType)
        {
            return TestStepTypeInfo.GetList().FirstOrDefault(t => t.TestStepType == testStepType);
        }
    }
}
