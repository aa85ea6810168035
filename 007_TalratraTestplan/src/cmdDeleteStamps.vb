' Deletes all stamps after a Yes/No confirmation, in one transaction with screen updating turned
' off.
Imports Inventor
Imports Talratra.Testplan.Common

Friend Class cmdDeleteStamps
    Inherits Command

    Private mStampHandler As StampHandler

    Public Sub New(ByVal StampHandler As StampHandler)
        MyBase.new()
        Me.mStampHandler = StampHandler
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(Context As NameValueMap)
        Me.ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        ' Only Yes proceeds. The whole DeleteAll runs inside a single transaction, so it can be
        ' undone as one step, and screen updating stays off while it runs.
        If MessageBox.Show(My.Resources.Msg_DeleteAll, My.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' Schreiben von Bildschirmmeldungen deaktivieren
            cd.ScreenUpdating = False

            ' Transaktion starten
            Dim t As Transaction = Me.mTransactionManager.StartTransaction(cd.ActiveDocument, My.Resources.Cmd_Delete_Name)

            ' Bilder löschen
            mStampHandler.DeleteAll()

            ' Transaktion beenden
            t.End()

            ' Aktualisierung des Bildschirms wieder freigeben
            cd.ScreenUpdating = True
        End If

    End Sub

End Class
