/*
 * Builds a table annotation of the project's test steps on the active drawing. Execute asks for a
 * table definition and tolerance class and stores the choices in the settings. It then pumps
 * Windows messages until a click on the view records the insertion point through
 * Mouse_MouseSelectNotify. CreateTable copies the definition's additional rows into three parallel
 * lists and requests the step data once per value line, using mappings from
 * GetMappingDefinitionsFromValueLine. It fills the table in order: header rows, one row of column
 * names, the step rows, then the footer rows, while the shared fields carry the picked point and
 * the additional rows between these methods.
 */
using Talratra.Testplan.SolidWorks.Properties;

using System;
using System.Collections.Generic;
using System.Linq;

using Talratra.Testplan.Common.Tables.Settings;

using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

namespace Talratra.Testplan.SolidWorks.Commands
{
    /// <summary>
    /// Creates SolidWorks tabel
    /// </summary>
    public class CommandCreateTable : BaseCommand
    {
        #region FieldMembers

        /// <summary>
        /// Insertion point in drawing coordinates, set by the mouse handler; only X and Y are used
        /// when the table is inserted.
        /// </summary>
        private double[]  _pointSelected;
        /// <summary>
        /// Polled by the loop in Execute; the mouse handler clears it once a point is picked.
        /// </summary>
        private bool      _waitForPoint = false;

        /// <summary>
        /// Parallel lists: entry n of each describes the same additional row of the table
        /// definition, so they are filled and cleared together, and InsertAdditionalRows reads
        /// alignment and header flag by the same index.
        /// </summary>
        private List<String>     _additionalRows       = new List<String>();
        private List<EnumColumnAlignment> _additionalRowsAlign  = new List<EnumColumnAlignment>();
        private List<Boolean>    _additionalRowsHeader = new List<Boolean>();

        #endregion FieldMembers

        #region Constructors
            
        public CommandCreateTable(ISldWorks swxApplication, 
                                  AddInApplication addinApplication) : base(swxApplication, addinApplication)
        {
            // Set dynamic command information
            DisplayName = Resources.Command_CreateTable_Name;
            ToolTip = Resources.Command_CreateTable_ToolTip;
            Hint = Resources.Command_CreateTable_Hint;
            Position = -1;
            Id = 66103;
            ImageIndex = 7; 
            Options = (int)swCommandItemType_e.swToolbarItem;
            TextDisplayOptions = (int)swCommandTabButtonTextDisplay_e.swCommandTabButton_TextBelow;
            CallbackFunction = "CommandCreateTableExecute";
            EnabledFunction = "CommandCreateTableEnabled";
        }

        #endregion Constructors

        #region Execute

        /// <summary>
        /// Asks for the table definition and tolerance class (kept in the settings), waits for a point
        /// picked on the sheet and places the table of the test steps there.
        /// </summary>
        public void Execute()
        {
            // Only drawings can hold the table; no active document or any other document type ends
            // the command silently.
            ModelDoc2 document = _swxApplication.ActiveDoc;
            if (document == null || document.GetType() != (int)swDocumentTypes_e.swDocDRAWING)
            {
                return;
            }

            var settings = _addinApplication.SettingsHandler;
            var tableOptions = new Common.Tables.UI.frmTableOptions(settings.FormSettings);
            // The dialog opens with the choices stored in the settings by the previous run.
            tableOptions.Init(settings, settings.TableAddCommonTolerances, settings.TableToleranceClass, settings.TableTableDefinition, settings.TableSettingsHandler.TableDefinitionList);
            // Without a table definition (none configured yet) there is no table to place.
            if (tableOptions.ShowDialog() == System.Windows.Forms.DialogResult.Cancel || tableOptions.SelectedTableDefinition == null)
            {
                return;
            }

            // The choices are saved before the point is picked, so they become the dialog's
            // defaults next time.
            settings.TableAddCommonTolerances = tableOptions.AddCommonTolerances;
            // Without a selected tolerance class the setting is stored as null.
            settings.TableToleranceClass = tableOptions.SelectedToleranceClass?.Name;
            settings.TableTableDefinition = tableOptions.SelectedTableDefinition.TableID;

            // The handler is attached before the flag is set and removed after the loop, so later
            // clicks no longer overwrite the point.
            var mouse = document.ActiveView.GetMouse();
            mouse.MouseSelectNotify += Mouse_MouseSelectNotify;
            _waitForPoint = true;
            // DoEvents keeps messages flowing so the click can arrive; the loop only ends when the
            // handler has run.
            while (_waitForPoint)
            {
                System.Windows.Forms.Application.DoEvents();
            }
            mouse.MouseSelectNotify -= Mouse_MouseSelectNotify;

            // Tolerances are passed only when the user asked to add common tolerances; otherwise
            // the step data is built with a null class.
            CreateTable((DrawingDoc)document, tableOptions.SelectedTableDefinition, tableOptions.AddCommonTolerances ? tableOptions.SelectedToleranceClass : null);
        }

        /// <summary>
        /// Every value of a column gets a table column of its own; the column name heads them. Each
        /// test step fills one row with value line 1 and, where columns have one, a row with value
        /// line 2. The additional rows of the definition go above (header rows) and below.
        /// </summary>
        private void CreateTable(DrawingDoc drawing, TableDefinitionInfo tableDefinition, Common.CommonTolerances.Settings.ClassDefinition toleranceClass)
        {
            // The lists are fields, so without clearing, a repeated run of the same command object
            // would append the previous table's rows again.
            _additionalRows.Clear();
            _additionalRowsAlign.Clear();
            _additionalRowsHeader.Clear();
            // With additional rows unsupported the lists stay empty and no header or footer rows
            // are created.
            if (_addinApplication.SettingsHandler.TableSettingsHandler.SupportAdditionalRows)
            {
                // Rank gives the top-to-bottom order; header and footer rows keep that relative
                // order within their own group.
                foreach (var row in tableDefinition.Rows.OrderBy(r => r.Rank))
                {
                    _additionalRows.Add(row.Values);
                    _additionalRowsAlign.Add(row.Alignment);
                    _additionalRowsHeader.Add(row.Header);
                }
            }

            var project = _addinApplication.ProjectHandler.GetProject();
            var columnCount = GetValueLineColumns(tableDefinition.Columns, 1);
            var lines = new List<List<string[]>>
            {
                project.GetTestStepData(GetMappingDefinitionsFromValueLine(1, tableDefinition, true), columnCount, toleranceClass, false)
            };
            if (_addinApplication.SettingsHandler.TableSettingsHandler.SupportValueLine2 && tableDefinition.Columns.Any(c => !string.IsNullOrEmpty(c.ValueLine2)))
            {
                lines.Add(project.GetTestStepData(GetMappingDefinitionsFromValueLine(2, tableDefinition, true), GetValueLineColumns(tableDefinition.Columns, 2), toleranceClass, false));
            }

            // Header and footer rows, one row of column names, and one row per step and value
            // line. Example: 2 additional rows, 5 steps and both value lines give 2 + 1 + 5 × 2 =
            // 13 rows.
            var rowCount = _additionalRows.Count + 1 + lines[0].Count * lines.Count;
            var table = drawing.InsertTableAnnotation2(false, _pointSelected[0], _pointSelected[1], 1, "", rowCount, columnCount);
            table.Title = tableDefinition.Title;
            table.TitleVisible = !string.IsNullOrEmpty(tableDefinition.Title);

            // Header rows fill the table from row 0; the returned index is the first row after
            // them.
            var currentRow = InsertAdditionalRows(true, table, 0);

            // Column names, each over the table columns of its values
            var position = 0;
            foreach (var column in tableDefinition.Columns)
            {
                var width = column.ValueLine1.Count(v => v == ';') + 1;
                table[currentRow, position] = column.Name;
                if (width > 1)
                {
                    // Spans the name across its value columns, e.g. width 3 at position 2 merges
                    // columns 2 to 4.
                    table.MergeCells(currentRow, position, currentRow, position + width - 1);
                }
                for (var i = position; i < position + width; i++)
                {
                    // The configured width, divided by 1000, is shared evenly among the value
                    // columns of this column.
                    table.SetColumnWidth(i, column.Width / 1000 / width, 0);
                }
                position += width;
            }
            currentRow++;

            for (var step = 0; step < lines[0].Count; step++)
            {
                foreach (var line in lines)
                {
                    position = 0;
                    foreach (var column in tableDefinition.Columns)
                    {
                        var width = column.ValueLine1.Count(v => v == ';') + 1;
                        for (var i = position; i < position + width; i++)
                        {
                            // A step whose data array is shorter than the table leaves the
                            // remaining cells empty, but they still get the column alignment.
                            if (i < line[step].Length)
                            {
                                table[currentRow, i] = line[step][i]?.Trim();
                            }
                            table.set_CellTextHorizontalJustification(currentRow, i, GetTextAlignment(column.Alignment));
                        }
                        position += width;
                    }
                    currentRow++;
                }
            }

            // Footer rows follow the last step row.
            InsertAdditionalRows(false, table, currentRow);
            ((ModelDoc2)drawing).GraphicsRedraw2();
        }

        #endregion Execute

        #region Mapping

        /// <summary>
        /// True when both mappings have the same value type info and the same column position;
        /// differing type info gives false whatever the positions.
        /// </summary>
        private bool MappingsHaveSaveColumn(Common.Export.Settings.MappingDefinition mapping1, Common.Export.Settings.MappingDefinition mapping2)
        {
            if (mapping1.Value.TypeInfo != mapping2.Value.TypeInfo)
            {
                return false;
            }
            else if (mapping1.Column.Position == mapping2.Column.Position)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Sums the ';'-separated entries of each column for the given value line; a column without
        /// a separator, including an empty entry, counts as one. Any value line other than 1 or 2
        /// gives 0.
        /// </summary>
        private int GetValueLineColumns(List<ColumnDefinitionInfo> columns, int valueLine)
        {
            var sum = 0;

            if(valueLine == 1)
            {
                columns.ForEach(c => sum += c.ValueLine1.Count(v => v == ';') + 1);
            }
            else if(valueLine == 2)
            {
                columns.ForEach(c => sum += c.ValueLine2.Count(v => v == ';') + 1);
            }

            return sum;
        }

        /// <summary>
        /// With cleaned set, each value gets its own consecutive column position: columns "A;B" and
        /// "C" put A at 0, B at 1 and C at 2. An export type adds a mapping only when its values
        /// contain one with the same Id, so a value may yield several mappings or none. Without
        /// cleaned, placeholder mappings with a null value are produced instead.
        /// </summary>
        private List<Common.Export.Settings.MappingDefinition> GetMappingDefinitionsFromValueLine(int valueLine, TableDefinitionInfo tableDefinition, bool cleaned)
        {
            var position = 0;
            var mappings = new List<Common.Export.Settings.MappingDefinition>();

            // False for the first value of each table column, so that value reuses the column
            // created for it and each further value opens the next position.
            var newColumn = false;

            foreach (var valueColumn in tableDefinition.Columns)
            {
                var column = new Common.Export.Settings.ColumnDefinition();
                column.Position = position;

                List<Common.Export.ExportValueBase> values = new List<Common.Export.ExportValueBase>();

                if (valueLine == 1)
                {
                    values = ValueHelper.ConvertToValueList(valueColumn.ValueLine1);
                }
                else if (valueLine == 2)
                {
                    values = ValueHelper.ConvertToValueList(valueColumn.ValueLine2);
                }

                // Without cleaned, a column with no values still occupies one position through a
                // placeholder mapping.
                if (values.Count == 0 && !cleaned)
                {
                    var emptyMapping = new Common.Export.Settings.MappingDefinition(null);
                    emptyMapping.Column = column;
                    mappings.Add(emptyMapping);
                    position++;
                }
                else
                {
                   // With cleaned and no values nothing is added, but the position still advances
                   // below, matching the single table column GetValueLineColumns counts for an
                   // entry without separators.
                   foreach(var value in values)
                   {
                        if(newColumn & cleaned)
                        {
                            column = new Common.Export.Settings.ColumnDefinition();
                            position++;
                            column.Position = position;
                        }

                        if (!cleaned)
                        {
                            var emptyMapping = new Common.Export.Settings.MappingDefinition(null);
                            emptyMapping.Column = column;
                            mappings.Add(emptyMapping);
                        }
                        else 
                        {
                            // Every export type is searched, so an Id found in more than one type
                            // yields a mapping for each.
                            foreach (var exportTyp in Common.Export.ExportTypeInfo.TypeList)
                            {
                                var exportValue = exportTyp.Values.FirstOrDefault(v => v.Id == value.Id);

                                if (exportValue == null)
                                {
                                    continue;
                                }

                                var mapping = new Common.Export.Settings.MappingDefinition(exportValue);
                                mapping.Column = column;
                                mappings.Add(mapping);
                            }
                        }

                        newColumn = true;
                   }

                    // Reset so the next table column starts on the position advanced to below.
                    newColumn = false;
                    // Moves past the last value of this table column.
                    position++;
                }
            }

            return mappings;
        }

        /// <summary>
        /// Writes the additional rows whose header flag equals isHeaderRow, starting at currentRow,
        /// and returns the row after the last one written. Each row is split on ';' into cells, and
        /// a "{MERGE}" cell (trimmed, any case) joins the cell before it: "Total;{MERGE};{MERGE};X"
        /// merges cells 0 to 2 holding "Total" and writes "X" into cell 3.
        /// </summary>
        private int InsertAdditionalRows(bool isHeaderRow, TableAnnotation tableAnnotation, int currentRow)
        {
            var additionalRowNumber = 0;

            foreach (var additionalRow in _additionalRows)
            {
                // Rows of the other group are skipped, but the counter still advances so it keeps
                // indexing the alignment and header lists in step with _additionalRows.
                if (_additionalRowsHeader[additionalRowNumber] != isHeaderRow)
                {
                    additionalRowNumber++;
                    continue;
                }

                var rowHeight = tableAnnotation.GetRowHeight(currentRow);

                var additionalRows = additionalRow.Split(new char[] { ';' });
                var rowPosition = 0;

                int mergePointStartPosition = -1;

                foreach (var additionalValue in additionalRows)
                {
                    if (additionalValue.Trim().Equals(@"{MERGE}", StringComparison.OrdinalIgnoreCase))
                    {
                        // A {MERGE} in the first cell has no left neighbour and is ignored.
                        if (rowPosition > 0)
                        {
                            // Only the first marker of a run sets the start; later markers extend
                            // the same run.
                            if(mergePointStartPosition == -1)
                            {
                                mergePointStartPosition = rowPosition - 1;
                            }
                        }
                    }
                    else
                    {
                        // A normal cell closes an open run, merging up to the cell just before it.
                        if (mergePointStartPosition > -1)
                        {
                            tableAnnotation.MergeCells(currentRow, mergePointStartPosition, currentRow, rowPosition - 1);
                            mergePointStartPosition = -1;
                        }

                        tableAnnotation[currentRow, rowPosition] = additionalValue;
                        // Clears any merge already on this cell so its own text stands alone.
                        tableAnnotation.UnmergeCells(currentRow, rowPosition);
                        tableAnnotation.set_CellTextHorizontalJustification(currentRow, rowPosition, GetTextAlignment(_additionalRowsAlign[additionalRowNumber]));
                    }                   

                    rowPosition++;
                }

                 // A run reaching the end of the row is merged up to its last cell.
                 if (mergePointStartPosition > -1)
                 {
                     tableAnnotation.MergeCells(currentRow, mergePointStartPosition, currentRow, rowPosition - 1);
                 }

                currentRow++;
                additionalRowNumber++;
            }

            return currentRow;
        }

        #endregion Mapping

        #region Mouse

        /// <summary>
        /// Stores the picked X and Y as the insertion point, with Z set to 0, and releases the wait
        /// loop in Execute.
        /// </summary>
        private int Mouse_MouseSelectNotify(int Ix, int Iy, double X, double Y, double Z)
        {
            _pointSelected = new double[3];
            _pointSelected[0] = X;
            _pointSelected[1] = Y;
            _pointSelected[2] = 0;

            _waitForPoint = false;

            return 1;
        }

        #endregion Mouse

        #region Alignment

        /// <summary>
        /// Maps the configured alignment to the SolidWorks table text alignment; any other value
        /// returns 0.
        /// </summary>
        private int GetTextAlignment(EnumColumnAlignment alignment)
        {
            int value = 0;

            switch (alignment)
            {
                case EnumColumnAlignment.Left:
                    value = (int)SwTableTextAlignment_e.swTableAnnotation_TextLeft;
                    break;
                case EnumColumnAlignment.Center:
                    value = (int)SwTableTextAlignment_e.swTableAnnotation_TextCenter;
                    break;
                case EnumColumnAlignment.Right:
                    value = (int)SwTableTextAlignment_e.swTableAnnotation_TextRight;
                    break;
            }

            return value;
        }

        #endregion Alignment        

        #region BaseCommand

        /// <summary>
        /// The button is enabled only while the add-in is licensed.
        /// </summary>
        public bool CanExecute()
        {
            return _addinApplication.IsLicensed;
        }
        #endregion BaseCommand
    }
}
