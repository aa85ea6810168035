/*
 * Keeps SolidWorks data of a test step (stamp id, element id and reference point) inside the
 * step's CustomData string. That string holds a CustomData object serialized to XML and then
 * Base64-encoded. Each setter decodes the current string, changes one field and encodes it again,
 * so the other fields are kept. The getters return "" or null when CustomData is empty, without
 * parsing.
 */
using System;
using System.IO;
using System.Xml.Serialization;
using Talratra.Testplan.Common.TestStep;

namespace Talratra.Testplan.SolidWorks.Data
{
    public static class TestStepExtension
    {
        public static string GetStampId(this TestStepBase testStep)
        {
            if (string.IsNullOrEmpty(testStep.CustomData))
            {
                return "";
            }

            var customData = GetCustomData(testStep.CustomData);
            return customData.StampId;
        }

        /// <summary>
        /// The byte id is stored as Base64, and null stores "". For example, bytes {1,2,3} become
        /// "AQID".
        /// </summary>
        public static void SetStampId(this TestStepBase testStep, byte[] id)
        {
            var customData = GetCustomData(testStep.CustomData);
            var id64 = id == null ? "" : Convert.ToBase64String(id);
            customData.StampId = id64;
            testStep.CustomData = GetCustomDataString(customData);
        }

        public static string GetElementId(this TestStepBase testStep)
        {
            if (string.IsNullOrEmpty(testStep.CustomData))
            {
                return "";
            }

            var customData = GetCustomData(testStep.CustomData);
            return customData.ElementId;
        }

        public static void SetElementId(this TestStepBase testStep, byte[] id)
        {
            var customData = GetCustomData(testStep.CustomData);
            var id64 = id == null ? "" : Convert.ToBase64String(id);
            customData.ElementId = id64;
            testStep.CustomData = GetCustomDataString(customData);
        }

        public static Point GetReferencePoint(this TestStepBase testStep)
        {
            if (string.IsNullOrEmpty(testStep.CustomData))
            {
                return null;
            }

            var customData = GetCustomData(testStep.CustomData);
            return customData.ReferencePoint;
        }

        public static void SetReferencePoint(this TestStepBase testStep, Point point)
        {
            var customData = GetCustomData(testStep.CustomData);
            customData.ReferencePoint = point;
            testStep.CustomData = GetCustomDataString(customData);
        }

        /// <summary>
        /// Empty or null input gives a fresh CustomData rather than failing, which lets the setters
        /// work on a step that has no data yet.
        /// </summary>
        private static CustomData GetCustomData(string customDataString)
        {
            if (string.IsNullOrEmpty(customDataString))
            {
                return new CustomData();
            }
            else
            {
                CustomData customData;
                using (var stream = new MemoryStream(Convert.FromBase64String(customDataString)))
                {
                    stream.Seek(0, SeekOrigin.Begin);
                    var serializer = new XmlSerializer(typeof(CustomData));
                    customData = serializer.Deserialize(stream) as CustomData;
                }

                return customData;
            }
        }

        /// <summary>
        /// The XML bytes are Base64-encoded so the result fits in a plain string. A null object
        /// gives "".
        /// </summary>
        private static string GetCustomDataString(CustomData customData)
        {
            if (customData == null)
            {
                return "";
            }
            else
            {
                string customDataString = "";
                using (var stream = new MemoryStream())
                {
                    var serializer = new XmlSerializer(typeof(CustomData));
                    serializer.Serialize(stream, customData);
                    stream.Seek(0, SeekOrigin.Begin);
                    customDataString = Convert.ToBase64String(stream.ToArray());
                }

                return customDataString;
            }
        }
    }
}
