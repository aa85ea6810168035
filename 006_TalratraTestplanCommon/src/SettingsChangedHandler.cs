/*
 * Callback signature for settings changes, receiving the options area that changed.
 */
using Talratra.Testplan.Common.Options;

namespace Talratra.Testplan.Common
{
    public delegate void SettingsChangedHandler(EnumOptionChangedSource source);
}
