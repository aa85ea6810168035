/*
 * Holds a fastener together with a fit type and turns the pair into text and back.
 * SerializeToString writes the fastener's Id and the fit type's integer value, joined by a
 * semicolon. DeserializeFromString splits such text, finds the Id among the fasteners that
 * Calculator supplies, and rebuilds the pair. It returns null for any input it cannot rebuild.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Talratra.Standards;

namespace Talratra.Testplan.Common.TestStep
{
    public class FastenerData
    {
        public FastenerData(Fastener fastener, EnumFitType fitType)
        {
            Fastener = fastener;
            FitType  = fitType;
        }

        public Fastener Fastener { get; set; }

        public EnumFitType FitType { get; set; }

        public string SerializeToString()
        {
            return Fastener.Id + ";" + ((int)FitType);
        }

        public static FastenerData DeserializeFromString(string stringValue)
        {
            FastenerData result = null;
            try
            {
                if (!stringValue.Contains(";"))
                {
                    return result;
                }
                List<string> values = stringValue.Split(';').ToList();
                // Text with more than one semicolon splits into more than two parts and is
                // rejected here.
                if (values.Count != 2)
                {
                    return result;
                }
                // The Id match ignores case and any whitespace around the stored part. An Id that
                // no known fastener has gives a null result.
                Fastener fastener = Calculator.GetFasteners().FirstOrDefault(f => string.Equals(f.Id, values[0].Trim(), StringComparison.OrdinalIgnoreCase));
                if (fastener == null)
                {
                    return result;
                }
                // A part that is not an integer makes this throw, and the catch below turns that
                // into a null result. A null input throws earlier, at Contains, and ends the same
                // way.
                EnumFitType fitType = (EnumFitType)Convert.ToInt32(values[1]);
                result              = new FastenerData(fastener, fitType);
            }
            catch (Exception) { }
            return result;
        }
    }
}
