// Stand-in for DevExpress WinForms (DevExpress.XtraVerticalGrid): VGridControl shows its rows as
// caption/editor pairs (the editor made from the row's RowEdit) and raises CellValueChanged when
// the user changes a value.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraVerticalGrid.Events;
using DevExpress.XtraVerticalGrid.Rows;

namespace DevExpress.XtraVerticalGrid
{
    public enum LayoutViewStyle { BandsView, SingleRecordView, MultiRecordView }

    public class VGridOptionsView
    {
        public bool AutoScaleBands { get; set; }
    }

    public class VGridControl : Control, ISupportInitialize
    {
        private readonly TableLayoutPanel table = new TableLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true, ColumnCount = 2, CellBorderStyle = TableLayoutPanelCellBorderStyle.Single };

        public VGridControl()
        {
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 40));
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 60));
            Controls.Add(table);
            Rows = new VGridRows(this);
            Size = new Size(300, 200);
        }

        public VGridRows Rows { get; }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public VGridOptionsView OptionsView { get; } = new VGridOptionsView();
        /// <summary>
        /// LayoutStyle and OptionsView.AutoScaleBands are only stored here, and ShowRows always
        /// builds the same two-column table, unlike DevExpress, where these settings change how
        /// rows and records are laid out.
        /// </summary>
        public LayoutViewStyle LayoutStyle { get; set; }

        public event CellValueChangedEventHandler CellValueChanged;

        /// <summary>Lays out one caption label and one editor per row.</summary>
        internal void ShowRows()
        {
            table.SuspendLayout();
            foreach (Control old in table.Controls.Cast<Control>().ToList())
                old.Dispose();
            table.RowStyles.Clear();
            table.RowCount = Rows.Count + 1;
            var index = 0;
            foreach (var row in Rows.OfType<EditorRow>())
            {
                var editor = (row.Properties.RowEdit ?? new RepositoryItemTextEdit()).CreateEditor();
                editor.Dock = DockStyle.Fill;
                editor.SetValueSilently(row.Properties.Value);
                editor.EditValueChanged += (s, e) =>
                {
                    row.Properties.SetValue(editor.EditValue);
                    CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(row, editor.EditValue));
                };
                row.Editor = editor;
                table.RowStyles.Add(new RowStyle(SizeType.Absolute, 24));
                table.Controls.Add(new Label { Text = row.Properties.Caption, Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleLeft, AutoEllipsis = true }, 0, index);
                table.Controls.Add(editor, 1, index);
                index++;
            }
            table.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            table.ResumeLayout();
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraVerticalGrid.Rows
{
    public abstract class BaseRow
    {
        internal BaseEdit Editor;
    }

    public class RowProperties
    {
        private readonly BaseRow row;
        private object value;

        internal RowProperties(BaseRow row)
        {
            this.row = row;
        }

        /// <summary>
        /// Caption and RowEdit are read only when ShowRows runs, and that runs only on a change to
        /// Rows. Setting them on a row that is already shown leaves its label and editor as they
        /// were, unlike DevExpress, which updates the row.
        /// </summary>
        public string Caption { get; set; } = "";
        public RepositoryItem RowEdit { get; set; }

        /// <summary>The row's value; a value set by code shows in the row's editor.</summary>
        public object Value
        {
            get => value;
            set
            {
                this.value = value;
                row.Editor?.SetValueSilently(value);
            }
        }

        internal void SetValue(object newValue) => value = newValue;
    }

    public class EditorRow : BaseRow
    {
        public EditorRow()
        {
            Properties = new RowProperties(this);
        }

        public RowProperties Properties { get; }
    }

    /// <summary>The rows of a VGridControl; a change lays the grid out again.</summary>
    public class VGridRows : IEnumerable
    {
        private readonly List<BaseRow> rows = new List<BaseRow>();
        private readonly VGridControl grid;

        internal VGridRows(VGridControl grid)
        {
            this.grid = grid;
        }

        public int Count => rows.Count;

        public BaseRow this[int index] => rows[index];

        public void Add(BaseRow row)
        {
            rows.Add(row);
            grid.ShowRows();
        }

        public void AddRange(BaseRow[] newRows)
        {
            rows.AddRange(newRows);
            grid.ShowRows();
        }

        public void Clear()
        {
            rows.Clear();
            grid.ShowRows();
        }

        public IEnumerator GetEnumerator() => rows.GetEnumerator();
    }
}

namespace DevExpress.XtraVerticalGrid.Events
{
    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(BaseRow row, object value)
        {
            Row = row;
            Value = value;
        }

        public BaseRow Row { get; }
        public object Value { get; }
    }

    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);
}
