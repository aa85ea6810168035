Namespace Talratra.Testplan.Common
''' <summary>
''' No is 0, so a default-initialized value reads as No and Yes as 1.
''' </summary>
Public Enum EnumThreadFullDepthType
    No
    Yes
End Enum
End Namespace
