' Command whose execution runs the data export by calling ExportData2 on the export handler passed
' to its constructor.
Imports Talratra.Testplan.Common.Export

Class cmdExport
    Inherits Command
    Dim mStampHandler As StampHandler

    Private mExportHandler As ExportHandler

    Public Sub New(StampHandler As StampHandler, ExportHandler As ExportHandler)
        mStampHandler = StampHandler
        mExportHandler = ExportHandler
    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        mExportHandler.ExportData2()
    End Sub
End Class
