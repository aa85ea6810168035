' Names where an options change came from when SettingsChanged is raised.
Namespace Talratra.Testplan.Common
Public Enum EnumOptionChangedSource
    TestStepProperties
    Calculations
End Enum
End Namespace
