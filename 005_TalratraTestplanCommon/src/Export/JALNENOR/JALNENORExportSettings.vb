Namespace Talratra.Testplan.Common.Export.JALNENOR
Partial Class JALNENORExportSettings
End Class
End Namespace
