/*
 * Returns the first eight hex digits of a new GUID, uppercased.
 */
using System;

namespace Talratra.Testplan.Common
{
    public class IdHelper
    {
        public static string NewId()
        {
            return Guid.NewGuid().ToString().Substring(0, 8).ToUpperInvariant();
        }
    }
}
