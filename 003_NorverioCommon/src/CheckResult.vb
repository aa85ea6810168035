Namespace Norverio.Common
    ''' <summary>
    ''' Outcome of LicenseManager.CheckLicenseSilent: Error with the text the dialogs would show, or
    ''' the licence state reached.
    ''' </summary>
    Public Class CheckResult
        Public Property [Error] As Boolean = False
        Public Property ErrorMessage As String = ""
        Public Property LicenseState As EnumLicenseState = EnumLicenseState.NotLicensed
    End Class
End Namespace
