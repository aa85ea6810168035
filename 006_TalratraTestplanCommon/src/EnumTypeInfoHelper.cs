/*
 * Maps an enum type to the display-info entries that describe its values, so callers can fill
 * pickers without knowing which info class belongs to which enum. Each branch takes the cached
 * list of one info class and upcasts its items to IEnumTypeInfo.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Talratra.Testplan.Common
{
    public class EnumTypeInfoHelper
    {
        public static List<IEnumTypeInfo> GetValuesByType(Type type)
        {
            // Types are matched exactly, so a nullable enum such as EnumDeviationType? or a null
            // type matches no branch. Each call returns a new list, but its items are the shared
            // cached instances, so editing the list leaves the cache untouched.
            if (type == typeof(TestStep.EnumDeviationType))
            {
                return TestStep.DeviationTypeInfo.GetList().Cast<IEnumTypeInfo>().ToList();
            }
            else if (type == typeof(TestStep.EnumDimensionType))
            {
                return TestStep.DimensionTypeInfo.GetList().Cast<IEnumTypeInfo>().ToList();
            }
            else if (type == typeof(TestStep.EnumDrillPointType))
            {
                return TestStep.DrillPointTypeInfo.GetList().Cast<IEnumTypeInfo>().ToList();
            }
            else if (type == typeof(TestStep.EnumDrillType))
            {
                return TestStep.DrillTypeInfo.GetList().Cast<IEnumTypeInfo>().ToList();
            }
            else if (type == typeof(TestStep.EnumHoleType))
            {
                return TestStep.HoleTypeInfo.GetList().Cast<IEnumTypeInfo>().ToList();
            }
            else if (type == typeof(TestStep.EnumSurfaceType))
            {
                return TestStep.SurfaceTypeInfo.GetList().Cast<IEnumTypeInfo>().ToList();
            }
            else if (type == typeof(TestStep.EnumHoleTerminationType))
            {
                return TestStep.HoleTerminationTypeInfo.GetList().Cast<IEnumTypeInfo>().ToList();
            }
            else if (type == typeof(TestStep.EnumTestStepType))
            {
                return TestStep.TestStepTypeInfo.GetList().Cast<IEnumTypeInfo>().ToList();
            }
            else if (type == typeof(TestStep.EnumSurfaceDirection))
            {
                return TestStep.SurfaceDirectionInfo.GetList().Cast<IEnumTypeInfo>().ToList();
            }
            else if (type == typeof(CommonTolerances.EnumDimensionClass))
            {
                return CommonTolerances.Settings.DimensionClassInfo.GetList().Cast<IEnumTypeInfo>().ToList();
            }

            // Any type not named above yields an empty list rather than null.
            return new List<IEnumTypeInfo>();
        }
    }
}
