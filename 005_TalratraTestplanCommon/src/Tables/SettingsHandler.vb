Imports System.IO

Namespace Talratra.Testplan.Common.Tables
    ''' <summary>
    ''' Loads and saves the table layouts held in Table.settings under the common settings path.
    ''' </summary>
    Public Class SettingsHandler
        Implements ICustomSettingsHandler

        ''' <summary>
        ''' The value the Name property returns for ICustomSettingsHandler.
        ''' </summary>
        Public Const SETTINGSHANDLER_NAME As String = "TableSettingsHandler"
        Private Const SETTINGS_FILENAME As String = "Table.settings"
        ''' <summary>
        ''' The default layout file, looked up in the installation path and copied to Table.settings
        ''' when no settings file exists yet.
        ''' </summary>
        Private Const DEFAULT_SETTINGS_FILENAME As String = "table.settings.xml"

        Private mInstallationPath As String

        ''' <summary>
        ''' The constructor only reads an existing file; ReloadSettings also copies the default file
        ''' from the installation path when there is none yet.
        ''' </summary>
        Public Sub New(CommonSettingsPath As String, InstallationPath As String, TestStepMode As Boolean)
            ' Both paths are set before InitTableDefinitions, which builds FileName from
            ' CommonSettingsPath.
            mInstallationPath = InstallationPath
            Me.TestStepMode = TestStepMode
            Me.CommonSettingsPath = CommonSettingsPath
            ' False: with no settings file the list simply stays empty until ReloadSettings.
            InitTableDefinitions(False)
        End Sub

        Public Property SupportAdditionalRows As Boolean = True
        Public Property SupportValueLine2 As Boolean = True
        ''' <summary>
        ''' Read-only, so reloads clear and refill this same list; callers holding it see the new
        ''' contents.
        ''' </summary>
        Public ReadOnly Property TableDefinitionList As New List(Of TableDefinitionInfo)
        Public Property CommonSettingsPath As String
        Public ReadOnly Property TestStepMode As Boolean

        Public ReadOnly Property FileName As String
            Get
                ' Follows CommonSettingsPath, so it changes as soon as that path is set.
                Return Path.Combine(CommonSettingsPath, SETTINGS_FILENAME)
            End Get
        End Property

        Public ReadOnly Property Name As String Implements ICustomSettingsHandler.Name
            Get
                Return SETTINGSHANDLER_NAME
            End Get
        End Property

        Public Sub UpdateCommonSettingsPath(NewSettingsPath As String) Implements ICustomSettingsHandler.UpdateCommonSettingsPath
            ' Taken before the path changes, since FileName would then already point to the new
            ' location.
            Dim oldFileName = FileName
            CommonSettingsPath = NewSettingsPath
            ' A file already at the new path is kept; a failed copy falls back to the defaults.
            If File.Exists(oldFileName) AndAlso Not File.Exists(FileName) Then
                Try
                    File.Copy(oldFileName, FileName)
                Catch ex As Exception
                End Try
            End If
            ' Reads the new location; if nothing is there after the copy, the default file is
            ' copied in.
            ReloadSettings()
        End Sub

        Public Sub ReloadSettings()
            ' InitTableDefinitions only appends, so without clearing each reload would duplicate
            ' every table; if no file can be found or copied, the list ends up empty.
            TableDefinitionList.Clear()
            InitTableDefinitions(True)
        End Sub

        Private Sub InitTableDefinitions(InitDefaults As Boolean)
            ' Only a reload fills in a missing file; the constructor skips this block.
            If InitDefaults AndAlso Not File.Exists(FileName) Then
                Try
                    ' The directory may not exist yet for a new settings path, and the copy needs
                    ' it.
                    If Not Directory.Exists(CommonSettingsPath) Then Directory.CreateDirectory(CommonSettingsPath)
                    Dim defaultFile = Path.Combine(mInstallationPath, DEFAULT_SETTINGS_FILENAME)
                    If Not File.Exists(defaultFile) Then Return
                    ' Overwrite is set, though the check above already found no file there.
                    File.Copy(defaultFile, FileName, True)
                Catch ex As Exception
                    ' Any failure while creating the folder or copying leaves the list empty
                    ' rather than throwing.
                    Return
                End Try
            End If
            ' Covers the constructor, which does not try to copy the default file.
            If Not File.Exists(FileName) Then Return

            Dim ds As New TableSettings
            ' Exceptions from reading or parsing the file are not caught here and reach the caller
            ' of the constructor or ReloadSettings.
            ds.ReadXml(FileName)
            For Each item In ds.TableDefinitions
                ' Tables without an ID or name are skipped; every other field keeps its default
                ' when missing.
                If item.IsIDNull OrElse item.IsNameNull Then Continue For
                ' ID and Name go into the constructor; Name is what Save writes back from
                ' DisplayName.
                Dim table As New TableDefinitionInfo(item.ID, item.Name)
                If Not item.IsTitleNull Then table.Title = item.Title
                If Not item.IsSwitchColumnsRowsNull Then table.SwitchColumnsRows = item.SwitchColumnsRows
                If Not item.IsSwitchFirstColumnAlignmentNull Then table.SwitchFirstColumnAlignment = CType(item.SwitchFirstColumnAlignment, EnumColumnAlignment)
                If Not item.IsSwitchFirstColumnWidthNull Then table.SwitchFirstColumnWidth = item.SwitchFirstColumnWidth
                If Not item.IsSwitchOtherColumnsAlignmentNull Then table.SwitchOtherColumnsAlignment = CType(item.SwitchOtherColumnsAlignment, EnumColumnAlignment)
                If Not item.IsSwitchOtherColumnsWidthNull Then table.SwitchOtherColumnsWidth = item.SwitchOtherColumnsWidth

                ' The column and row entries of this table, matched through the TableID that Save
                ' writes for each of them.
                For Each c In item.GetColumnDefinitionsRows()
                    If c.IsIDNull Then Continue For
                    Dim column As New ColumnDefinitionInfo With {.Id = c.ID}
                    If Not c.IsNameNull Then column.Name = c.Name
                    If Not c.IsWidthNull Then column.Width = c.Width
                    If Not c.IsRankNull Then column.Rank = c.Rank
                    If Not c.IsFormatStringNull Then column.FormatString = c.FormatString
                    If Not c.IsAlignmentNull Then column.Alignment = CType(c.Alignment, EnumColumnAlignment)
                    If Not c.IsValueLine1Null Then column.ValueLine1 = c.ValueLine1
                    If Not c.IsValueLine2Null Then column.ValueLine2 = c.ValueLine2
                    table.Columns.Add(column)
                Next
                ' Sorted after all columns are read, so the list order comes from the comparer
                ' rather than from the file; Save writes them in this list order.
                table.Columns.Sort(New SortColumnByRank)

                For Each r In item.GetAdditionalRowsDefinitionsRows()
                    If r.IsIDNull Then Continue For
                    Dim row As New RowDefinitionInfo With {.Id = r.ID}
                    If Not r.IsAlignmentNull Then row.Alignment = CType(r.Alignment, EnumColumnAlignment)
                    If Not r.IsHeaderNull Then row.Header = r.Header
                    If Not r.IsValuesNull Then row.Values = r.Values
                    If Not r.IsRankNull Then row.Rank = r.Rank
                    table.Rows.Add(row)
                Next
                table.Rows.Sort(New SortRowByRank)

                ' A table is added only once its columns and rows are complete.
                TableDefinitionList.Add(table)
            Next
        End Sub

        ''' <summary>
        ''' Rewrites the whole file from TableDefinitionList.
        ''' </summary>
        Public Sub Save()
            ' A fresh data set, so tables removed from the list disappear from the file.
            Dim ds As New TableSettings
            For Each item In TableDefinitionList
                Dim row = ds.TableDefinitions.NewTableDefinitionsRow()
                row.ID = item.TableID
                row.Name = item.DisplayName
                row.Title = item.Title
                row.SwitchColumnsRows = item.SwitchColumnsRows
                row.SwitchFirstColumnAlignment = item.SwitchFirstColumnAlignment
                row.SwitchFirstColumnWidth = item.SwitchFirstColumnWidth
                row.SwitchOtherColumnsAlignment = item.SwitchOtherColumnsAlignment
                row.SwitchOtherColumnsWidth = item.SwitchOtherColumnsWidth
                ' The table row is added before the entries that refer to it by TableID.
                ds.TableDefinitions.AddTableDefinitionsRow(row)

                For Each c In item.Columns
                    Dim colRow = ds.ColumnDefinitions.NewColumnDefinitionsRow()
                    colRow.ID = c.Id
                    ' Links the column to its table; InitTableDefinitions relies on it to find the
                    ' table's columns.
                    colRow.TableID = item.TableID
                    colRow.Name = c.Name
                    colRow.Width = c.Width
                    colRow.Rank = c.Rank
                    colRow.FormatString = c.FormatString
                    colRow.Alignment = c.Alignment
                    colRow.ValueLine1 = c.ValueLine1
                    colRow.ValueLine2 = c.ValueLine2
                    ds.ColumnDefinitions.AddColumnDefinitionsRow(colRow)
                Next

                For Each r In item.Rows
                    Dim rowRow = ds.AdditionalRowsDefinitions.NewAdditionalRowsDefinitionsRow()
                    rowRow.ID = r.Id
                    ' Links the extra row to its table in the same way.
                    rowRow.TableID = item.TableID
                    rowRow.Header = r.Header
                    rowRow.Values = r.Values
                    rowRow.Alignment = r.Alignment
                    rowRow.Rank = r.Rank
                    ds.AdditionalRowsDefinitions.AddAdditionalRowsDefinitionsRow(rowRow)
                Next
            Next
            ' WriteXml replaces any existing file at the current FileName.
            ds.WriteXml(FileName)
        End Sub
    End Class
End Namespace
