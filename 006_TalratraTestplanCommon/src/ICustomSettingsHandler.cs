/*
 * Contract for a named settings handler that can be moved to a new settings folder.
 */
namespace Talratra.Testplan.Common
{
    public interface ICustomSettingsHandler
    {
        string Name { get; }
        void UpdateCommonSettingsPath(string newSettingsPath);
    }
}
