/*
 * Contract for an options page: Init hands it a settings handler, Save persists it, and change
 * notifications carry an EnumOptionChangedSource, the same type that SettingsChanged delivers.
 */
using Talratra.Testplan.Common.Options;

namespace Talratra.Testplan.Common
{
    public interface IOptionsControl
    {
        event SettingsChangedHandler SettingsChanged;

        string DisplayName { get; }

        bool RestartRequired { get; }
        bool SaveOnChange { get; }

        void Init(ISettingsHandler settingsHandler);

        void ChangeAdminMode(bool enabled);

        void Save();

        void NotifySettingsChanged(EnumOptionChangedSource source);
        void OnDisplayed();
    }
}
