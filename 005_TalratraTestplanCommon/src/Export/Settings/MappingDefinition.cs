
/*
 * Pairs one export value, fixed at construction, with the column it is exported to, or none while
 * unassigned.
 */
namespace Talratra.Testplan.Common.Export.Settings
{
    public class MappingDefinition
    {
        public MappingDefinition(ExportValueBase value)
        {
            this.Value = value;
        }

        public ExportValueBase Value { get; private set; }
        public ColumnDefinition Column { get; set; }
    }
}
