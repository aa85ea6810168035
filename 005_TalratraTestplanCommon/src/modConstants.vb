' Shared constants: a stamp value for no layer, a list of letter codes in a fixed order, and
' setting keys for the licence mode, server, port and timeout.
Namespace Talratra.Testplan.Common
Public Module modConstants

    Public Const STAMP_NOLAYER = "NO"

    Public ISONAMES As New List(Of String) From {
            "A", "B", "C", "CD", "D", "E", "EF", "F", "FG", "G", "H", "J", "K", "M", "N", "P", "R", "S", "T", "U", "V", "X", "Y", "Z", "ZA", "ZB", "ZC"}

    Public Const SETTING_LICENCE_MODE As String = "LICENCE_MODE"
    Public Const SETTING_LICENCE_SERVER As String = "LICENCE_SERVER"
    Public Const SETTING_LICENCE_PORT As String = "LICENCE_PORT"
    Public Const SETTING_LICENCE_TIMEOUT As String = "LICENCE_TIMEOUT"

End Module
End Namespace
