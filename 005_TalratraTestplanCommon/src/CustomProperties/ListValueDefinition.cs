using System.Windows.Forms;

namespace Talratra.Testplan.Common.CustomProperties
{
    /// <summary>
    /// One entry of a custom list property; its Id is what mappings store as the source list value.
    /// </summary>
    public class ListValueDefinition : IEnumTypeInfo
    {
        public int Id { get; set; }

        public string DisplayName { get; set; }

        public bool IsUndefinedValue { get; set; }

        /// <summary>
        /// Defines the rank of the EnumTypeInfo in context e.g. for ordering. 
        /// </summary>
        public int Rank { get; set; }

        /// <summary>
        /// Returns the custom value name.
        /// </summary>
        public override string ToString()
        {
            return DisplayName;
        }
    }
}
