' Opens the online help page in the default browser through the shell.
Imports System
Imports System.Diagnostics

Friend Class cmdHelp
    Inherits Command

    Private mStampHandler As StampHandler
    Dim mRegisteredVersion As Boolean

    Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()

        Dim Info As New ProcessStartInfo("http://wiki.company.example/doku.php?id=testplaninv:start")
        ' The shell opens the URL with the default browser. If starting it throws, the empty catch
        ' means the user sees nothing.
        Info.UseShellExecute = True

        Try
            Process.Start(Info)
        Catch ex As Exception
        End Try
    End Sub

End Class
