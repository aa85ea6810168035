/*
 * Conversion helpers for SolidWorks values. They convert angles from radians to degrees, map
 * SolidWorks length and angle unit enums to Unit objects looked up through the shared UnitHandler
 * instance, and format a three-value array in millimetres for display. Every method is static and
 * keeps no state, so calls need no order.
 */
using System;
using Talratra.Units;
using SolidWorks.Interop.swconst;

namespace Talratra.Testplan.SolidWorks
{
    public static class HelperFunctions
    {
        /// <summary>
        /// Scales by 360/(2π), so π gives 180 and π/2 gives 90.
        /// </summary>
        public static double ConvertToDeg(double angleRad)
        {
            return 360.0 * angleRad / (2.0 * Math.PI);
        }

        public static double ConvertToRad(double angleDeg)
        {
            return (360.0 - angleDeg) / 180.0 * Math.PI;
        }

        /// <summary>
        /// Each listed enum value is looked up by a fixed identifier in UnitHandler. An enum value
        /// without a case leaves result null. swFEETINCHES resolves to the same "in" identifier as
        /// swINCHES.
        /// </summary>
        public static Unit ConvertToUnit(swLengthUnit_e swxUnit)
        {
            Unit result = null;
            switch (swxUnit)
            {
                case swLengthUnit_e.swMM:
                    result = UnitHandler.Instance.GetUnitByIdentifier("mm");
                    break;
                case swLengthUnit_e.swCM:
                    result = UnitHandler.Instance.GetUnitByIdentifier("cm");
                    break;
                case swLengthUnit_e.swMETER:
                    result = UnitHandler.Instance.GetUnitByIdentifier("m");
                    break;
                case swLengthUnit_e.swINCHES:
                    result = UnitHandler.Instance.GetUnitByIdentifier("in");
                    break;
                case swLengthUnit_e.swFEET:
                    result = UnitHandler.Instance.GetUnitByIdentifier("ft");
                    break;
                case swLengthUnit_e.swFEETINCHES:
                    result = UnitHandler.Instance.GetUnitByIdentifier("in");
                    break;
                case swLengthUnit_e.swANGSTROM:
                    result = UnitHandler.Instance.GetUnitByIdentifier("a");
                    break;
                case swLengthUnit_e.swNANOMETER:
                    result = UnitHandler.Instance.GetUnitByIdentifier("nm");
                    break;
                case swLengthUnit_e.swMICRON:
                    result = UnitHandler.Instance.GetUnitByIdentifier("um");
                    break;
                case swLengthUnit_e.swMIL:
                    result = UnitHandler.Instance.GetUnitByIdentifier("min");
                    break;
                case swLengthUnit_e.swUIN:
                    result = UnitHandler.Instance.GetUnitByIdentifier("uin");
                    break;
            }

            return result;
        }

        /// <summary>
        /// Uses the same lookup for angle units, with separate identifiers for degrees-minutes and
        /// degrees-minutes-seconds. Any value not listed returns null.
        /// </summary>
        public static Unit ConvertToUnit(swAngleUnit_e swxUnit)
        {
            Unit result = null;
            switch (swxUnit)
            {
                case swAngleUnit_e.swDEGREES:
                    result = UnitHandler.Instance.GetUnitByIdentifier("deg");
                    break;
                case swAngleUnit_e.swDEG_MIN:
                    result = UnitHandler.Instance.GetUnitByIdentifier("deg_min");
                    break;
                case swAngleUnit_e.swDEG_MIN_SEC:
                    result = UnitHandler.Instance.GetUnitByIdentifier("deg_min_sec");
                    break;
                case swAngleUnit_e.swRADIANS:
                    result = UnitHandler.Instance.GetUnitByIdentifier("rad");
                    break;
            }

            return result;
        }

        /// <summary>
        /// Formats only the first three values, each multiplied by 1000 and shown with one decimal
        /// in the current culture. For example {0.0125, 0, 0.1} gives "[ 12.5 | 0.0 | 100.0]".
        /// Extra elements are ignored. A null array or one with fewer than three elements gives
        /// "[**invalid**]".
        /// </summary>
        public static string DumpArrayinMM(double[] data)
        {
            string res = "[**invalid**]";
            if ( data != null && data.Length > 2)
                res = "[ "+(data[0]*1000.0).ToString("0.0") +" | "+ (data[1] * 1000.0).ToString("0.0") + " | " + (data[2] * 1000.0).ToString("0.0") +"]";
            return res;
        }

    }

}
