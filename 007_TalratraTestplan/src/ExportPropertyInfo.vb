' A settable record that describes one property to export: its property set, source, key and
' position.
Imports Talratra.Standards

Public Class ExportPropertyInfo
	Public Property Name As String
	Public Property PropertySet As PropertySetDefinition
	Public Property Source As PropertySource
	Public Property Key As String
	Public Property Index As Integer

End Class
