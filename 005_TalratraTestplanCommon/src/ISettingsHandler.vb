' Looks up custom settings handlers by name, such as the form settings handler.
Namespace Talratra.Testplan.Common
Public Interface ISettingsHandler
    Function GetCustomSettingsHandlerByName(Name As String) As ICustomSettingsHandler
End Interface
End Namespace
