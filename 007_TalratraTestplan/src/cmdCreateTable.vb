' Defines an Inventor command that asks for table options, waits for the user to click on the
' drawing and places a custom table of test-step data at the clicked point. ExecuteCommand shows
' the options dialog and stores the chosen tolerance inclusion, tolerance class and table
' definition in the shared settings handler. It then opens a transaction, starts interaction
' events and spins a message loop until the click handler or termination sets EndCommand. The
' click handler turns the model point into a 2D point and calls CreateTable. CreateTable reads the
' stored choices back, builds column mappings, fetches the step data and adds and formats the
' table on the active sheet.
Imports System.Windows.Forms
Imports Talratra.Testplan.Common
Imports Talratra.Testplan.Common.Export
Imports Talratra.Testplan.Common.Forms
Imports Talratra.Testplan.Common.Tables

Class cmdCreateTable
    Inherits Command
    Private mApplication As AddInApplication
    Private mInventorApplication As Inventor.Application
    ''' <summary>
    ''' Custom handlers looked up by name from the shared settings handler; they supply form layout,
    ''' the list of table definitions and the tolerance classes used by CreateTable.
    ''' </summary>
    Private mTableSettingsHandler As Common.Tables.SettingsHandler
    Private mFormSettingsHandler As Common.Forms.SettingsHandler
    Private mCommonToleranceSettingsHandler As Common.CommonTolerances.SettingsHandler
    Private mCommonSettingsHandler As SettingsHandler

    Private mInteractionEvents As Inventor.InteractionEvents
    Private WithEvents mMouseEvents As Inventor.MouseEvents
    ''' <summary>
    ''' Set to True by a mouse click or by termination of the interaction; ExecuteCommand polls it
    ''' to leave its wait loop.
    ''' </summary>
    Private EndCommand As Boolean

    Public Sub New(ByVal addInApplication As AddInApplication, CLSID As String)
        mApplication = addInApplication
        mInventorApplication = mApplication.InventorApplication

        mCommonSettingsHandler = SettingsHandler.GetHandler

        ' The custom handlers are fetched once here and reused by every execution of the command.
        mFormSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("FormSettingsHandler")
        mTableSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("TableSettingsHandler")
        mCommonToleranceSettingsHandler = SettingsHandler.GetHandler.GetCustomSettingsHandlerByName("CommonToleranceSettingsHandler")

        ' Registers the ribbon button; the internal name string identifies this button definition
        ' in Inventor, so it must differ from the other commands' names.
        CreateButton(mApplication.InventorApplication,
                     False,
                     My.Resources.Cmd_CreateTable_Name,
                     "TALRATRA:InventorTestplanAutomation:CmdCreateTable",
                     Inventor.CommandTypesEnum.kShapeEditCmdType,
                     CLSID,
                     My.Resources.Cmd_CreateTable_Description,
                     My.Resources.Cmd_CreateTable_Description,
                     My.Resources.CreateTable_16,
                     My.Resources.CreateTable_32,
                     Inventor.ButtonDisplayEnum.kDisplayTextInLearningMode)

    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        ' Does nothing while the current transaction carries the stamp wizard's display name, so a
        ' table is not placed inside that wizard's transaction.
        If Not mTransactionManager.CurrentTransaction.DisplayName = My.Resources.Cmd_WizardCreateStamp_Name Then
            Dim tableOptions = New Common.Tables.frmTableOptions(mFormSettingsHandler)

            ' The dialog is seeded with the last stored choices, so each run starts from the
            ' previous selection.
            tableOptions.Init(Me.mCommonSettingsHandler, mCommonSettingsHandler.TableAddCommonTolerances, mCommonSettingsHandler.TableToleranceClass _
                              , mCommonSettingsHandler.TableTableDefinition, mTableSettingsHandler.TableDefinitionList)

            If tableOptions.ShowDialog <> DialogResult.Cancel Then
                mCommonSettingsHandler.TableAddCommonTolerances = tableOptions.AddCommonTolerances
                ' The null-conditional stores Nothing when no tolerance class is selected;
                ' CreateTable then finds no matching class and passes Nothing to the data query.
                mCommonSettingsHandler.TableToleranceClass = tableOptions.SelectedToleranceClass?.Name
                ' Only the definition's ID is stored; CreateTable looks the definition up again by
                ' this ID.
                mCommonSettingsHandler.TableTableDefinition = tableOptions.SelectedTableDefinition.TableID

                ' Everything done while waiting for the click, including CreateTable, runs between
                ' this start and the End call after the interaction stops.
                Dim transaction = mTransactionManager.StartTransaction(mInventorApplication.ActiveDocument, My.Resources.Cmd_CreateIndependentStampValue_Name)

                mInteractionEvents = mInventorApplication.CommandManager.CreateInteractionEvents
                ' Ending the interaction without a click also releases the wait loop, so the
                ' command finishes without placing a table.
                AddHandler mInteractionEvents.OnTerminate, Sub() EndCommand = True
                mMouseEvents = mInteractionEvents.MouseEvents
                mMouseEvents.MouseMoveEnabled = True

                mInteractionEvents.Start()
                ' Cleared before the loop so a True left over from an earlier run does not end the
                ' wait at once.
                EndCommand = False

                ' This loop pumps messages so Inventor stays responsive. ExecuteCommand blocks
                ' here until a mouse click or the end of the interaction sets EndCommand.
                Do
                    Application.DoEvents()
                Loop While EndCommand = False

                mInteractionEvents.Stop()

                transaction.End()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any click, with any button, ends the command: the table is created at the click point, a
    ''' failure is shown in a message box, and EndCommand is set in both cases.
    ''' </summary>
    Private Sub mMouseEvents_OnMouseClick(Button As Inventor.MouseButtonEnum, ShiftKeys As Inventor.ShiftStateEnum, ModelPosition As Inventor.Point, ViewPosition As Inventor.Point2d, View As Inventor.View) Handles mMouseEvents.OnMouseClick
        ' GetPointData fills x, y and z; only x and y become the table position on the sheet.
        Dim coords(2) As Double
        Try
            ModelPosition.GetPointData(coords)
            Dim transGeo = mInventorApplication.TransientGeometry
            Dim point As Inventor.Point2d = transGeo.CreatePoint2d(coords(0), coords(1))

            CreateTable(point)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Resources.Cmd_CreateTable_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        EndCommand = True
    End Sub

    Private Sub CreateTable(Position As Inventor.Point2d)
        Dim drawing As Inventor.DrawingDocument = mInventorApplication.ActiveDocument
        ' Reselects the definition and tolerance class by the values stored in ExecuteCommand;
        ' FirstOrDefault yields Nothing when no entry matches.
        Dim tableDefinition As TableDefinitionInfo = (From t In mTableSettingsHandler.TableDefinitionList
                                                      Where t.TableID = mCommonSettingsHandler.TableTableDefinition).FirstOrDefault

        Dim toleranceclass = (From c In mCommonToleranceSettingsHandler.CommonToleranceClasses
                                                      Where c.Name = mCommonSettingsHandler.TableToleranceClass).FirstOrDefault

        Dim testplanProject As Common.Project.Project = mApplication.ProjectHandler.GetProject(TestplanTypeHandler.Instance.ActiveType.Key)

        ' ---- Create mapping information and get data
        Dim mapping = New List(Of MappingInfo)()
        ' count is the zero-based position given to each mapping of the current column. A column
        ' whose first value line lists several value IDs gets several mappings sharing one
        ' ColumnInfo, and an ID found in two export types adds two mappings.
        Dim count As Integer = 0
        For Each col In tableDefinition.Columns
            Dim column = New ColumnInfo()
            column.Position = count
            Dim ValueList = ValueHelper.ConvertToValueList(col.ValueLine1)
            For Each exportType In ExportTypeInfo.TypeList
                For Each value In ValueList
                    Dim exportValue As ExportValueBase = exportType.Values.FirstOrDefault(Function(v) v.ID = value.ID)
                    If exportValue IsNot Nothing Then
                        Dim info = New MappingInfo(exportValue)
                        info.Column = column
                        mapping.Add(info)
                    End If
                Next
            Next
            count += 1
        Next

        Dim listHead = New List(Of String)
        Dim rowList = New List(Of String)
        Dim colwidth = New List(Of Double)
        ' Each entry of data is one test step's list of cell strings indexed by column position;
        ' the code below reads stepData(i) on that basis.
        Dim data = testplanProject.GetTestStepData(mapping, tableDefinition.Columns.Count, toleranceclass, False)

        ' ---- switch colums and rows?
        Dim rows As Integer = 0
        Dim cols As Integer = 0
        ' Transposes the table so each test step becomes a column and each defined column a row.
        ' The header gets a blank corner cell followed by every step's value of column 0. Columns
        ' 1 onward become rows that start with the column name. Example: 3 defined columns and 4
        ' steps give 2 rows and 5 columns.
        If tableDefinition.SwitchColumnsRows Then
            Dim tmpData = New List(Of List(Of String))
            listHead.Add(" ")
            colwidth.Add(tableDefinition.SwitchFirstColumnWidth)
            For i = 0 To tableDefinition.Columns.Count - 1
                Dim row As List(Of String)
                ' No row is built for i = 0 because that column's values form the header.
                If i > 0 Then
                    row = New List(Of String)
                    tmpData.Add(row)
                    row.Add(tableDefinition.Columns(i).Name)
                End If
                For Each stepData In data
                    If i = 0 Then
                        listHead.Add(stepData(i))
                        colwidth.Add(tableDefinition.SwitchOtherColumnsWidth)
                    Else
                        row.Add(stepData(i))
                    End If
                Next
            Next
            rows = tmpData.Count
            cols = data.Count + 1
            ' Cells are flattened row by row and trimmed into the single contents array passed to
            ' CustomTables.Add.
            tmpData.ForEach(Sub(d) rowList.AddRange(d.Select(Function(v) Trim(v))))
        Else
            rows = data.Count
            cols = tableDefinition.Columns.Count
            listHead.AddRange(From c In tableDefinition.Columns Select c.Name)
            ' Stored widths are divided by 10 in this layout, while the switched layout uses its
            ' two widths unscaled.
            colwidth.AddRange(From c In tableDefinition.Columns Select c.Width / 10)
            data.ForEach(Sub(d) rowList.AddRange(d.Select(Function(v) Trim(v))))
        End If

        '********* create Table
        Dim sheet As Inventor.Sheet = drawing.ActiveSheet

        ' The two Type.Missing arguments leave the remaining optional parameters at their
        ' defaults.
        Dim tabl As Inventor.CustomTable = sheet.CustomTables.Add(tableDefinition.Title _
                                                                   , Position _
                                                                   , cols _
                                                                   , rows _
                                                                   , listHead.ToArray _
                                                                   , rowList.ToArray _
                                                                   , colwidth.ToArray _
                                                                   , Type.Missing _
                                                                   , Type.Missing)
        ' configure columns
        Dim column2 As Inventor.Column
        Dim align As EnumColumnAlignment
        ' In switched mode the first column takes one alignment and all others another; otherwise
        ' each table column takes its definition's alignment by index. The Columns collection is
        ' one-based, hence count + 1, and an alignment matching no case keeps the default
        ' justification.
        If tableDefinition.SwitchColumnsRows Then
            For count = 0 To tabl.Columns.Count - 1
                column2 = tabl.Columns(count + 1)
                If count = 0 Then
                    align = tableDefinition.SwitchFirstColumnAlignment
                Else
                    align = tableDefinition.SwitchOtherColumnsAlignment
                End If
                Select Case align
                    Case EnumColumnAlignment.Left
                        column2.ValueHorizontalJustification = Inventor.HorizontalTextAlignmentEnum.kAlignTextLeft
                    Case EnumColumnAlignment.Right
                        column2.ValueHorizontalJustification = Inventor.HorizontalTextAlignmentEnum.kAlignTextRight
                    Case EnumColumnAlignment.Center
                        column2.ValueHorizontalJustification = Inventor.HorizontalTextAlignmentEnum.kAlignTextCenter
                End Select
            Next
        Else
            For count = 0 To tabl.Columns.Count - 1
                column2 = tabl.Columns(count + 1)
                align = tableDefinition.Columns(count).Alignment
                Select Case align
                    Case EnumColumnAlignment.Left
                        column2.ValueHorizontalJustification = Inventor.HorizontalTextAlignmentEnum.kAlignTextLeft
                    Case EnumColumnAlignment.Right
                        column2.ValueHorizontalJustification = Inventor.HorizontalTextAlignmentEnum.kAlignTextRight
                    Case EnumColumnAlignment.Center
                        column2.ValueHorizontalJustification = Inventor.HorizontalTextAlignmentEnum.kAlignTextCenter
                End Select
            Next
        End If
        ' An empty title hides the title row instead of showing a blank one.
        If tableDefinition.Title = "" Then
            tabl.ShowTitle = False
        End If
    End Sub
End Class
'### EOF ###
