' Shows a table's row and column definitions as list-view items, and provides a dialog that edits
' a table's name, title and switched-layout options. Each item keeps its definition object and
' copies three of its values into the three list columns, both when it is created and each time
' RefreshItem is called. The dialog takes an optional settings handler, which restores the
' window's position and size and then saves them again. Init fills the controls from a
' TableDefinitionInfo, and Save writes the controls back into one.
Imports Talratra.Testplan.Common.Tables

Namespace Talratra.Testplan.Common

    Public Class RowItem
        Inherits ListViewItem

        Private _Row As RowDefinitionInfo

        ''' <summary>
        ''' The two empty subitems create indexes 1 and 2 for RefreshItem to fill; index 0 is the
        ''' item's own text.
        ''' </summary>
        Public Sub New(ByVal Row As RowDefinitionInfo)
            _Row = Row

            SubItems.Add("")
            SubItems.Add("")

            RefreshItem()
        End Sub

        Public ReadOnly Property Row As RowDefinitionInfo
            Get
                Return _Row
            End Get
        End Property

        ''' <summary>
        ''' Reads Rank, Header and Values again from the held row, so later edits to the row appear
        ''' only after this is called again.
        ''' </summary>
        Public Overloads Sub RefreshItem()

            Me.Text = Row.Rank
            SubItems(1).Text = Row.Header
            SubItems(2).Text = Row.Values

        End Sub

    End Class

    Public Class ColumnItem
        Inherits ListViewItem

        Private _Column As ColumnDefinitionInfo

        Public Sub New(ByVal Column As ColumnDefinitionInfo)
            _Column = Column

            SubItems.Add("")
            SubItems.Add("")

            RefreshItem()
        End Sub

        Public ReadOnly Property Column As ColumnDefinitionInfo
            Get
                Return _Column
            End Get
        End Property

        ''' <summary>
        ''' Uses the same column layout as RowItem, but the third column shows ValueLine1 passed
        ''' through ValueHelper.ConvertToDisplayString.
        ''' </summary>
        Public Overloads Sub RefreshItem()

            Me.Text = Column.Rank
            SubItems(1).Text = Column.Name
            SubItems(2).Text = ValueHelper.ConvertToDisplayString(Column.ValueLine1)

        End Sub

    End Class

    Public Partial Class frmTable

        Private Const FORM_NAME As String = "Testplan.Table"

        ''' <summary>
        ''' Stays True until Load runs, so moves and resizes caused by RestoreWindowSettings in the
        ''' constructor are not saved back.
        ''' </summary>
        Private IsLoading As Boolean = True

        Private mFormSettingsHandler As Forms.SettingsHandler

        Public Sub New(ByVal FormSettingsHandler As Forms.SettingsHandler)
            MyBase.New()

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            Icon = My.Resources.logo

            mFormSettingsHandler = FormSettingsHandler
            If mFormSettingsHandler IsNot Nothing Then mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)

            ' Both combos start at the first alignment entry, so Save finds a selected item even
            ' when Init leaves them unset.
            cmbFirstColumnAlignment.Items.AddRange(ColumnAlignmentInfo.GetList.ToArray)
            cmbFirstColumnAlignment.SelectedIndex = 0

            cmbOtherColumnsAlignment.Items.AddRange(ColumnAlignmentInfo.GetList.ToArray)
            cmbOtherColumnsAlignment.SelectedIndex = 0

            ' Applies the initial enabled states once, since the handlers only run on later changes.
            txtName_TextChanged(Me, EventArgs.Empty)
            chkSwitch_CheckedChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Switched-layout values are loaded only when the switch is on; otherwise the width and
        ''' alignment controls keep their startup values.
        ''' </summary>
        Public Sub Init(ByVal table As TableDefinitionInfo)
            txtName.Text = table.DisplayName
            txtTitle.Text = table.Title
            chkSwitch.Checked = table.SwitchColumnsRows

            If chkSwitch.Checked Then
                ' Clamps the stored width into the control's range, because a NumericUpDown throws
                ' when given a value outside Minimum to Maximum; for example, a stored width above
                ' Maximum becomes Maximum.
                numFirstColumnWidth.Value = Math.Max(Math.Min(table.SwitchFirstColumnWidth, numFirstColumnWidth.Maximum), numFirstColumnWidth.Minimum)
                numOtherColumnsWidth.Value = Math.Max(Math.Min(table.SwitchOtherColumnsWidth, numOtherColumnsWidth.Maximum), numOtherColumnsWidth.Minimum)
                cmbFirstColumnAlignment.SelectedItem = ColumnAlignmentInfo.GetByType(table.SwitchFirstColumnAlignment)
                cmbOtherColumnsAlignment.SelectedItem = ColumnAlignmentInfo.GetByType(table.SwitchOtherColumnsAlignment)
            End If
        End Sub

        Public Sub Save(ByVal table As TableDefinitionInfo)
            table.DisplayName = txtName.Text
            table.Title = txtTitle.Text
            table.SwitchColumnsRows = chkSwitch.Checked

            ' When the switch is off, the controls are ignored and fixed defaults are stored: the
            ' first column is left-aligned, the other columns are right-aligned, and both widths
            ' are 5.
            If chkSwitch.Checked Then
                table.SwitchFirstColumnAlignment = DirectCast(cmbFirstColumnAlignment.SelectedItem, ColumnAlignmentInfo).AlignmentType
                table.SwitchFirstColumnWidth = numFirstColumnWidth.Value
                table.SwitchOtherColumnsAlignment = DirectCast(cmbOtherColumnsAlignment.SelectedItem, ColumnAlignmentInfo).AlignmentType
                table.SwitchOtherColumnsWidth = numOtherColumnsWidth.Value
            Else
                table.SwitchFirstColumnAlignment = EnumColumnAlignment.Left
                table.SwitchFirstColumnWidth = 5
                table.SwitchOtherColumnsAlignment = EnumColumnAlignment.Right
                table.SwitchOtherColumnsWidth = 5
            End If
        End Sub

        ''' <summary>
        ''' Reads the text box live; after OK it is never empty, because the OK button is disabled
        ''' for an empty name.
        ''' </summary>
        Public ReadOnly Property TableName As String
            Get
                Return txtName.Text
            End Get
        End Property

        Private Sub frmTable_Load(sender As Object, e As EventArgs) Handles Me.Load
            IsLoading = False
        End Sub

        Private Sub frmTable_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
            ' Uses the same guard as LocationChanged: nothing is saved before Load or when there
            ' is no handler.
            If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End Sub

        Private Sub frmTable_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
            If IsLoading = False AndAlso mFormSettingsHandler IsNot Nothing Then
                mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
            End If
        End Sub

        Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
            ' Prevents confirming a table with an empty name.
            btnOK.Enabled = (txtName.Text.Length > 0)
        End Sub

        Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
            ' Setting DialogResult tells a caller that used ShowDialog which button closed the
            ' form.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        Private Sub chkSwitch_CheckedChanged(sender As Object, e As EventArgs) Handles chkSwitch.CheckedChanged
            ' The width and alignment controls can be edited only while the switch is checked,
            ' which matches when Init and Save use them.
            cmbFirstColumnAlignment.Enabled = chkSwitch.Checked
            cmbOtherColumnsAlignment.Enabled = chkSwitch.Checked
            numFirstColumnWidth.Enabled = chkSwitch.Checked
            numOtherColumnsWidth.Enabled = chkSwitch.Checked
        End Sub

    End Class

End Namespace
