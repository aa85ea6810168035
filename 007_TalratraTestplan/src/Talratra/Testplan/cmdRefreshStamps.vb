' Inventor command that, when run, asks the stamp handler supplied to its constructor to refresh
' the existing stamps, and shows its status text from resources.
Imports Inventor
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Stamps

Namespace Talratra.Testplan
    Public Class cmdRefreshStamps
        Inherits CommandHandler

#Region " Members "

        ''' <summary>
        ''' StampHandler instance.
        ''' </summary>
        Private mStampHandler As IStampHandler

#End Region

#Region " Constructor "

        Public Sub New(stampHandler As IStampHandler)
            mStampHandler = stampHandler
        End Sub

#End Region

#Region " Handle Execute "

        ''' <summary>
        ''' Refresh existing stamps.
        ''' </summary>
        Protected Overrides Sub HandleCommand(context As NameValueMap)
            ' All refresh logic lives in the handler; the command context is not used.
            mStampHandler.RefreshStamps()
        End Sub

        ''' <summary>
        ''' Display text for this command.
        ''' </summary>
        Public Overrides ReadOnly Property GetStatusText As String
            Get
                Return My.Resources.Cmd_Refresh_Name
            End Get
        End Property

#End Region

    End Class
End Namespace
