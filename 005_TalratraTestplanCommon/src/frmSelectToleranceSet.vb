' Lets the user pick one tolerance set that is not built in from a filterable list view, hiding
' sets already in use and any set whose dimension class type a used set already covers. Init
' supplies both lists and fills the view, and every filter text change rebuilds it the same way.
' SelectedSet returns the first selected item's set, and btnSelect is enabled only while the
' selection is non-empty. An optional settings handler restores the window bounds at construction
' and saves them on each move or resize after Load.
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.CommonTolerances

Namespace Talratra.Testplan.Common
Public Class frmSelectToleranceSet

    Private mSetList As List(Of SetInfo)
    Private mUsedSets As List(Of SetInfo)

    ''' <summary>
    ''' Must be called before the form is shown, because RefreshListView dereferences both lists,
    ''' which stay Nothing until this runs.
    ''' </summary>
    Public Sub Init(ByVal SetList As List(Of SetInfo), ByVal UsedSets As List(Of SetInfo))
        mSetList = SetList
        mUsedSets = UsedSets
        RefreshListView()
    End Sub

    Private Sub RefreshListView()

        Dim vCurrentList As New List(Of SetInfo)

        If Trim(txtFilter.Text) = "" Then
            'Vorauswahl --> nur die "eigenen" Toleranztabellen anzeigen
            vCurrentList.AddRange(mSetList.Where(Function(s) Not s.BuildIn))
        Else
            ' The match is case-sensitive and uses the untrimmed text, so a leading space becomes
            ' part of the search.
            vCurrentList.AddRange(mSetList.Where(Function(s) Not s.BuildIn And s.Name.Contains(txtFilter.Text)))
        End If

        lvSets.Items.Clear()
        For Each vSet In vCurrentList

            If Not mUsedSets.Contains(vSet) Then
                ' For example, if the used sets have types A and B, only unused candidates of
                ' other types are listed.
                If mUsedSets.Where(Function(s) s.DimensionClass.Type = vSet.DimensionClass.Type).Count = 0 Then
                    lvSets.Items.Add(New SetItem(vSet))
                End If
            End If

        Next

    End Sub

    Public ReadOnly Property SelectedSet As SetInfo
        Get
            ' Throws when nothing is selected, so callers should read this only after the dialog
            ' returns OK.
            Return CType(lvSets.SelectedItems.Item(0), SetItem).SetInfo
        End Get
    End Property

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Changing the text raises TextChanged, which rebuilds the list, so no explicit refresh is
        ' needed here.
        txtFilter.Text = ""
    End Sub

    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        RefreshListView()
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        RefreshListView()
    End Sub

    Private Sub lvSets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvSets.SelectedIndexChanged

        btnSelect.Enabled = lvSets.SelectedItems.Count > 0

    End Sub

#Region "FormSettings"
    ''' <summary>
    ''' Stays True until Load, so bounds changes from the restore in the constructor do not
    ''' immediately save the settings again.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As Forms.SettingsHandler
    Private Const FORM_NAME As String = "Testplan.SelectToleranceSet"


    Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.Icon = My.Resources.logo

        mFormSettingsHandler = FormSettingsHandler
        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If

    End Sub

    Private Sub frmSelectToleranceSet_Load(sender As Object, e As EventArgs) Handles Me.Load
        IsLoading = False
    End Sub

    Private Sub frmSelectToleranceSet_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If IsLoading Then Return

        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    Private Sub frmSelectToleranceSet_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If IsLoading Then Return

        If mFormSettingsHandler IsNot Nothing Then
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

#End Region

End Class

''' <summary>
''' Keeps the source SetInfo so SelectedSet can recover it; the columns are name, dimension class,
''' definition type and a global or user label.
''' </summary>
Public Class SetItem
    Inherits ListViewItem
    Public Property SetInfo As SetInfo

    Public Sub New(ByVal SetInfo As SetInfo)
        Me.SetInfo = SetInfo

        Me.Text = Me.SetInfo.Name

        Me.SubItems.Add(Me.SetInfo.DimensionClass.DisplayName)
        Me.SubItems.Add(Me.SetInfo.DefinitionType.DisplayName)

        If Me.SetInfo.BuildIn Then
            Me.SubItems.Add(My.Resources.Options_Tolerances_Global)
        Else
            Me.SubItems.Add(My.Resources.Options_Tolerances_User)
        End If

    End Sub
End Class

''' <summary>
''' Shows the minimum, maximum and upper deviation as columns, converted with CStr.
''' </summary>
Public Class TableRowItem
    Inherits ListViewItem
    Public Property RowInfo As TableRowInfo

    Public Sub New(ByVal RowInfo As TableRowInfo)
        Me.RowInfo = RowInfo

        Me.Text = CStr(RowInfo.MinValue)
        Me.SubItems.Add(CStr(RowInfo.MaxValue))
        Me.SubItems.Add(CStr(RowInfo.UpperDeviation))
    End Sub

End Class

''' <summary>
''' Shows the precision and its deviation as two columns.
''' </summary>
Public Class PrecisionRowItem
    Inherits ListViewItem
    Public Property RowInfo As PrecisionRowInfo

    Public Sub New(ByVal RowInfo As PrecisionRowInfo)
        Me.RowInfo = RowInfo

        Me.Text = CStr(Me.RowInfo.Precision)
        Me.SubItems.Add(CStr(Me.RowInfo.Deviation))
    End Sub

End Class
End Namespace
