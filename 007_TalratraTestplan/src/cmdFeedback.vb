' Opens the default mail program with a new feedback message. The subject is the resource subject
' text with the placeholder VERSION replaced by the add-in's assembly version. If the launch
' fails, the exception text is shown in a message box.
Imports System
Imports System.Text
Imports System.Diagnostics
Imports Talratra
Friend Class cmdFeedback
    Inherits Command

    Private mStampHandler As StampHandler

    Sub New(ByVal StampHandler As StampHandler)
        mStampHandler = StampHandler
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        Dim Url = New StringBuilder
        Url.Append("mailto:feedback@company.example")
        Url.Append("?subject=").Append(My.Resources.Feedback_MailSubject.Replace("VERSION", My.Application.Info.Version.ToString))

        Dim info As New ProcessStartInfo(Url.ToString())
        ' The shell has to resolve the mailto URI to the registered mail handler, because it is
        ' not a file that can be run.
        info.UseShellExecute = True

        Try
            Process.Start(info)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

End Class
