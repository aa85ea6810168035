/*
 * Holds the project entries, in a list that starts empty.
 */
using System.Collections.Generic;

namespace Talratra.Testplan.SolidWorks.Data
{
    public class DataStorage
    {
        public List<ProjectEntry> Projects { get; private set; } = new List<ProjectEntry>();
    }
}
