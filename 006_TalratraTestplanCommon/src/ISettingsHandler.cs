/*
 * Looks up a custom settings handler by the name string it reports.
 */
namespace Talratra.Testplan.Common
{
    public interface ISettingsHandler
    {
        ICustomSettingsHandler GetCustomSettingsHandlerByName(string name);
    }
}
