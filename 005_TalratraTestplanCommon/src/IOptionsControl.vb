' Contract for an options page hosted in the options dialog. The page is initialised with the
' common settings handler and switched in and out of admin mode. It is saved on demand and told of
' every change that any hosted page raises.
Imports Talratra.Testplan.Common

Namespace Talratra.Testplan.Common
Public Interface IOptionsControl
    Event SettingsChanged(source As EnumOptionChangedSource)

    ReadOnly Property DisplayName As String
    ReadOnly Property RestartRequired As Boolean
    ReadOnly Property SaveOnChange As Boolean

    Sub Init(SettingsHandler As ISettingsHandler)
    Sub ChangeAdminMode(Enabled As Boolean)
    Sub Save()

    Sub NotifySettingsChanged(source As EnumOptionChangedSource)

    Sub OnDisplayed()

End Interface
End Namespace
