/*
 * Orders test steps ascending by their Number, for use with sorting methods that take an
 * IComparer.
 */
using System;
using System.Collections.Generic;

namespace Talratra.Testplan.Common.TestStep
{
    public class SortTestStepByNumber : IComparer<TestStepBase>
    {
        public int Compare(TestStepBase x, TestStepBase y)
        {
            return x.Number.CompareTo(y.Number);
        }
    }

}
