/*
 * Holds a class's id, name and built-in flag together with its list of set definitions, and turns
 * into its name wherever it is converted to a string.
 */
using System.Collections.Generic;

namespace Talratra.Testplan.Common.CommonTolerances.Settings
{
    public class ClassDefinition
    {
        public ClassDefinition(int id, string name, bool buildIn)
        {
            Id = id;
            Name = name;
            BuildIn = buildIn;
        }

        public int Id { get; set; }
        public string Name { get; set; }
        public bool BuildIn { get; set; }
        public List<SetDefinition> Sets { get; private set; } = new List<SetDefinition>();

        public override string ToString()
        {
            return Name;
        }
    }
}
