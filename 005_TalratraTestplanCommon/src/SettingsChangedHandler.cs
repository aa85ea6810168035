/*
 * Callback signature for settings changes; it receives the option area that changed.
 */
using Talratra.Testplan.Common.Options;

namespace Talratra.Testplan.Common
{
    public delegate void SettingsChangedHandler(EnumOptionChangedSource source); 
}
