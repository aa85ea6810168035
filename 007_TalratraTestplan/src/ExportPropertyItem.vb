' Shows one ExportPropertyInfo as a four-column list view row, copying the name, key, source
' display name and index into its cells.
Imports System.ComponentModel
Imports Talratra.Common
Imports Inventor
Imports Talratra.Testplan.Common
Imports Talratra.SecurityManagement

Public Class ExportPropertyItem
	Inherits ListViewItem

	Private mExportProperty As ExportPropertyInfo
	Public Sub New(ByVal ExportProperty As ExportPropertyInfo)
		mExportProperty = ExportProperty
		' A new item starts with one subitem for its own text, and three more make indexes 1 to 3
		' valid for RefreshItem.
		Me.SubItems.Add("")
		Me.SubItems.Add("")
		Me.SubItems.Add("")
		RefreshItem()
	End Sub

	''' <summary>
	''' Call this again after changing the wrapped object, because the cells do not update on their
	''' own.
	''' </summary>
	Public Sub RefreshItem()
		Me.SubItems(0).Text = mExportProperty.Name
		Me.SubItems(1).Text = mExportProperty.Key
		Me.SubItems(2).Text = mExportProperty.Source.DisplayName
		Me.SubItems(3).Text = mExportProperty.Index
	End Sub

	Public ReadOnly Property ExportProperty As ExportPropertyInfo
		Get
			Return mExportProperty
		End Get
	End Property

End Class
