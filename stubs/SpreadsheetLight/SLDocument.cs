// Stand-in for SpreadsheetLight: the SLDocument members that the Excel export calls, written on the
// Open XML SDK (DocumentFormat.OpenXml). It opens a real .xlsx/.xlsm workbook, writes cells and saves it.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;

namespace SpreadsheetLight
{
    /// <summary>
    /// A workbook held in memory. The constructor selects the named worksheet, or the first one when the
    /// workbook has no sheet of that name; cell calls go to the selected worksheet; Save writes the file back.
    /// </summary>
    public class SLDocument : IDisposable
    {
        private readonly string _fileName;
        private readonly MemoryStream _stream = new MemoryStream();
        private readonly SpreadsheetDocument _document;
        private Sheet _sheet;

        public SLDocument(string fileName, string sheetName)
        {
            _fileName = fileName;
            using (FileStream file = File.OpenRead(fileName))
            {
                file.CopyTo(_stream);
            }
            _document = SpreadsheetDocument.Open(_stream, true);
            if (!SelectWorksheet(sheetName))
            {
                _sheet = Sheets.Elements<Sheet>().First();
            }
        }

        private Workbook Workbook => _document.WorkbookPart.Workbook;

        private Sheets Sheets => Workbook.Sheets;

        private SheetData SheetData
        {
            get
            {
                Worksheet worksheet = ((WorksheetPart)_document.WorkbookPart.GetPartById(_sheet.Id)).Worksheet;
                return worksheet.GetFirstChild<SheetData>() ?? worksheet.AppendChild(new SheetData());
            }
        }

        private Sheet FindSheet(string sheetName) =>
            Sheets.Elements<Sheet>().FirstOrDefault(s => string.Equals(s.Name, sheetName, StringComparison.OrdinalIgnoreCase));

        public string GetCurrentWorksheetName() => _sheet.Name;

        public List<string> GetSheetNames() => Sheets.Elements<Sheet>().Select(s => s.Name.Value).ToList();

        public bool SelectWorksheet(string sheetName)
        {
            Sheet sheet = FindSheet(sheetName);
            if (sheet == null)
            {
                return false;
            }
            _sheet = sheet;
            return true;
        }

        /// <summary>
        /// Adds an empty worksheet at the end and selects it; false when the name is taken.
        /// </summary>
        public bool AddWorksheet(string sheetName)
        {
            if (FindSheet(sheetName) != null)
            {
                return false;
            }
            WorksheetPart part = _document.WorkbookPart.AddNewPart<WorksheetPart>();
            part.Worksheet = new Worksheet(new SheetData());
            uint id = Sheets.Elements<Sheet>().Select(s => s.SheetId.Value).DefaultIfEmpty(0u).Max() + 1;
            _sheet = Sheets.AppendChild(new Sheet { Name = sheetName, SheetId = id, Id = _document.WorkbookPart.GetIdOfPart(part) });
            return true;
        }

        /// <summary>
        /// Hides a worksheet. The selected worksheet stays visible, so the call returns false for it.
        /// </summary>
        public bool HideWorksheet(string sheetName)
        {
            Sheet sheet = FindSheet(sheetName);
            if (sheet == null || sheet == _sheet)
            {
                return false;
            }
            sheet.State = SheetStateValues.Hidden;
            return true;
        }

        /// <summary>
        /// Removes the values and formulas of every cell of the selected worksheet; cell formats stay.
        /// </summary>
        public void ClearCellContent()
        {
            foreach (Cell cell in SheetData.Descendants<Cell>())
            {
                ClearCell(cell);
            }
        }

        public bool SetCellValue(int rowIndex, int columnIndex, string data)
        {
            Cell cell = GetCell(rowIndex, columnIndex);
            cell.DataType = CellValues.InlineString;
            cell.InlineString = new InlineString(new Text(data ?? "") { Space = DocumentFormat.OpenXml.SpaceProcessingModeValues.Preserve });
            return true;
        }

        public bool SetCellValue(int rowIndex, int columnIndex, double data)
        {
            GetCell(rowIndex, columnIndex).CellValue = new CellValue(data);
            return true;
        }

        public bool SetCellValue(int rowIndex, int columnIndex, int data)
        {
            GetCell(rowIndex, columnIndex).CellValue = new CellValue(data);
            return true;
        }

        /// <summary>
        /// Writes the workbook back to the file it was opened from, with the selected worksheet active.
        /// </summary>
        public void Save()
        {
            int index = Sheets.Elements<Sheet>().ToList().IndexOf(_sheet);
            BookViews views = Workbook.BookViews ?? Workbook.InsertBefore(new BookViews(), Sheets);
            WorkbookView view = views.GetFirstChild<WorkbookView>() ?? views.AppendChild(new WorkbookView());
            view.ActiveTab = (uint)index;
            foreach (WorksheetPart part in _document.WorkbookPart.WorksheetParts)
            {
                foreach (SheetView sheetView in part.Worksheet.Descendants<SheetView>())
                {
                    sheetView.TabSelected = _document.WorkbookPart.GetIdOfPart(part) == _sheet.Id;
                }
            }
            _document.Save();
            _document.Dispose();
            File.WriteAllBytes(_fileName, _stream.ToArray());
        }

        public void Dispose()
        {
            _document.Dispose();
            _stream.Dispose();
        }

        private static void ClearCell(Cell cell)
        {
            cell.CellFormula = null;
            cell.CellValue = null;
            cell.InlineString = null;
            cell.DataType = null;
        }

        /// <summary>
        /// Finds or makes the cell, keeping rows and cells in the order the file format wants, and clears it.
        /// </summary>
        private Cell GetCell(int rowIndex, int columnIndex)
        {
            SheetData data = SheetData;
            Row row = data.Elements<Row>().FirstOrDefault(r => r.RowIndex >= (uint)rowIndex);
            if (row == null || row.RowIndex != (uint)rowIndex)
            {
                row = row == null ? data.AppendChild(new Row { RowIndex = (uint)rowIndex }) : data.InsertBefore(new Row { RowIndex = (uint)rowIndex }, row);
            }
            string reference = ColumnName(columnIndex) + rowIndex;
            Cell cell = row.Elements<Cell>().FirstOrDefault(c => ColumnNumber(c.CellReference) >= columnIndex);
            if (cell == null || cell.CellReference != reference)
            {
                cell = cell == null ? row.AppendChild(new Cell { CellReference = reference }) : row.InsertBefore(new Cell { CellReference = reference }, cell);
            }
            ClearCell(cell);
            return cell;
        }

        private static string ColumnName(int columnIndex)
        {
            string name = "";
            for (; columnIndex > 0; columnIndex = (columnIndex - 1) / 26)
            {
                name = (char)('A' + (columnIndex - 1) % 26) + name;
            }
            return name;
        }

        private static int ColumnNumber(string reference) =>
            reference.TakeWhile(char.IsLetter).Aggregate(0, (n, c) => n * 26 + char.ToUpperInvariant(c) - 'A' + 1);
    }
}
