/*
 * Describes an enum-like type by an integer Id and a display name, and redeclares ToString.
 */
namespace Talratra.Testplan.Common
{
    public interface IEnumTypeInfo
    {
        int Id { get; }

        string DisplayName { get; }

        string ToString();
    }
}
