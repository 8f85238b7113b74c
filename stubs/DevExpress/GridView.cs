// Stand-in for DevExpress XtraGrid's views (GridView, LayoutView, their event args and handlers), written from
// RSSReader1's calls. GridView keeps the rows of the control's DataView (sorted by a column's SortOrder), their
// selection and focus, paints a header and the rows with Graphics (raising RowStyle and CustomDrawCell for each,
// CustomDrawEmptyForeground when there are none), raises RowCellClick, RowClick, KeyUp and ColumnWidthChanged from
// the mouse and the keys, and writes and reads its column widths in an XML file. Rows are grouped by the column of
// GroupIndex 0 and up: data rows keep handles 0 and up, in group order (CustomColumnGroup) and then sort order; the
// row of each group (handles -1, -2, ...) shows the text that CustomColumnDisplayText and CustomDrawGroupRow give it,
// and the groups' data rows are shown once ExpandAllGroups is called. After a refill the first row shown (a group's
// row when grouped) is focused and selected; a left click on a group's row focuses and selects it alone.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraGrid.Views.Base
{
    public abstract class BaseView : Component, ISupportInitialize
    {
        public GridControl GridControl { get; set; }
        public string Name { get; set; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }
    }

    public delegate void CustomDrawEventHandler(object sender, CustomDrawEventArgs e);
    public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);
    public delegate void RowObjectCustomDrawEventHandler(object sender, RowObjectCustomDrawEventArgs e);
    public delegate void ColumnEventHandler(object sender, ColumnEventArgs e);
    public delegate void CustomColumnDataEventHandler(object sender, CustomColumnDataEventArgs e);
    public delegate void CustomColumnSortEventHandler(object sender, CustomColumnSortEventArgs e);
    public delegate void CustomColumnDisplayTextEventHandler(object sender, CustomColumnDisplayTextEventArgs e);

    public class CustomDrawEventArgs : EventArgs
    {
        public CustomDrawEventArgs(Graphics graphics, Rectangle bounds)
        {
            Graphics = graphics;
            Bounds = bounds;
        }

        public Graphics Graphics { get; private set; }
        public Rectangle Bounds { get; private set; }
        public bool Handled { get; set; }
    }

    public class RowCellCustomDrawEventArgs : CustomDrawEventArgs
    {
        public RowCellCustomDrawEventArgs(Graphics graphics, Rectangle bounds, AppearanceObject appearance, int rowHandle, GridColumn column, string displayText)
            : base(graphics, bounds)
        {
            Appearance = appearance;
            RowHandle = rowHandle;
            Column = column;
            DisplayText = displayText;
        }

        public AppearanceObject Appearance { get; private set; }
        public int RowHandle { get; private set; }
        public GridColumn Column { get; private set; }
        public string DisplayText { get; set; }
    }

    public class RowObjectCustomDrawEventArgs : CustomDrawEventArgs
    {
        public RowObjectCustomDrawEventArgs(Graphics graphics, Rectangle bounds, AppearanceObject appearance, object info)
            : base(graphics, bounds)
        {
            Appearance = appearance;
            Info = info;
        }

        public AppearanceObject Appearance { get; private set; }
        public object Info { get; private set; }
    }

    public class ColumnEventArgs : EventArgs
    {
        public ColumnEventArgs(GridColumn column)
        {
            Column = column;
        }

        public GridColumn Column { get; private set; }
    }

    public class CustomColumnDataEventArgs : ColumnEventArgs
    {
        public CustomColumnDataEventArgs(GridColumn column, int rowHandle) : base(column)
        {
            RowHandle = rowHandle;
        }

        public int RowHandle { get; private set; }
        public object Value { get; set; }
    }

    public class CustomColumnSortEventArgs : ColumnEventArgs
    {
        public CustomColumnSortEventArgs(GridColumn column, object value1, object value2) : base(column)
        {
            Value1 = value1;
            Value2 = value2;
        }

        public object Value1 { get; private set; }
        public object Value2 { get; private set; }
        public int Result { get; set; }
        public bool Handled { get; set; }
    }

    public class CustomColumnDisplayTextEventArgs : CustomColumnDataEventArgs
    {
        public CustomColumnDisplayTextEventArgs(GridColumn column, int rowHandle, object value, string displayText)
            : base(column, rowHandle)
        {
            Value = value;
            DisplayText = displayText;
        }

        public string DisplayText { get; set; }
    }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public class GridGroupRowInfo
    {
        public GridColumn Column { get; set; }
        public string GroupText { get; set; }
        public int RowHandle { get; set; }
    }
}

namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutView : BaseView
    {
        public object TemplateCard { get; set; }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);
    public delegate void RowClickEventHandler(object sender, RowClickEventArgs e);
    public delegate void RowCellClickEventHandler(object sender, RowCellClickEventArgs e);

    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, AppearanceObject appearance)
        {
            RowHandle = rowHandle;
            Appearance = appearance;
        }

        public int RowHandle { get; private set; }
        public AppearanceObject Appearance { get; private set; }
    }

    public class RowClickEventArgs : MouseEventArgs
    {
        public RowClickEventArgs(MouseEventArgs mouse, int rowHandle)
            : base(mouse.Button, mouse.Clicks, mouse.X, mouse.Y, mouse.Delta)
        {
            RowHandle = rowHandle;
        }

        public int RowHandle { get; private set; }
    }

    public class RowCellClickEventArgs : RowClickEventArgs
    {
        public RowCellClickEventArgs(MouseEventArgs mouse, int rowHandle, GridColumn column) : base(mouse, rowHandle)
        {
            Column = column;
        }

        public GridColumn Column { get; private set; }
    }

    /// <summary>
    /// Of the option classes below, only OptionsSelection.MultiSelect is read by this stub; the
    /// rest are stored and have no effect, while in DevExpress they switch features such as the
    /// column menu, the group panel, column moving, filtering and keeping the focused row on
    /// update.
    /// </summary>
    public class GridOptionsMenu { public bool EnableColumnMenu { get; set; } }
    public class GridOptionsView { public bool ShowGroupPanel { get; set; } }
    public class GridOptionsBehavior { public bool KeepFocusedRowOnUpdate { get; set; } }
    public class GridOptionsNavigation { public bool AutoMoveRowFocus { get; set; } }
    public class GridOptionsSelection { public bool MultiSelect { get; set; } }

    public class GridOptionsCustomization
    {
        public bool AllowColumnMoving { get; set; }
        public bool AllowFilter { get; set; }
        public bool AllowQuickHideColumns { get; set; }
    }

    public class GridView : BaseView
    {
        private const int InvalidRowHandle = int.MinValue;
        private const int MinColumnWidth = 20;

        private List<DataRowView> _rows = new List<DataRowView>();
        private List<int> _visible;
        private readonly List<object> _groupValues = new List<object>();
        private bool _groupsExpanded;
        private readonly Dictionary<DataRow, Dictionary<string, object>> _unbound = new Dictionary<DataRow, Dictionary<string, object>>();
        private readonly List<int> _selected = new List<int>();
        private int _focused = InvalidRowHandle;
        private int _anchor;
        private int _top;
        private bool _scrollBarShown;
        private GridColumn _pinned;
        private GridColumn _sizing;
        private int _sizingX;
        private bool _sized;

        public GridView()
        {
            Columns = new GridColumnCollection(this);
            OptionsMenu = new GridOptionsMenu();
            OptionsView = new GridOptionsView();
            OptionsBehavior = new GridOptionsBehavior();
            OptionsCustomization = new GridOptionsCustomization();
            OptionsNavigation = new GridOptionsNavigation();
            OptionsSelection = new GridOptionsSelection();
        }

        public event RowStyleEventHandler RowStyle;
        public event RowCellCustomDrawEventHandler CustomDrawCell;
        public event CustomDrawEventHandler CustomDrawEmptyForeground;
        public event CustomColumnDataEventHandler CustomUnboundColumnData;
        public event RowObjectCustomDrawEventHandler CustomDrawGroupRow;
        public event CustomColumnSortEventHandler CustomColumnGroup;
        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event RowClickEventHandler RowClick;
        public event RowCellClickEventHandler RowCellClick;
        public event ColumnEventHandler ColumnWidthChanged;
        public event KeyEventHandler KeyUp;

        public GridColumnCollection Columns { get; private set; }
        public GridOptionsMenu OptionsMenu { get; private set; }
        public GridOptionsView OptionsView { get; private set; }
        public GridOptionsBehavior OptionsBehavior { get; private set; }
        public GridOptionsCustomization OptionsCustomization { get; private set; }
        public GridOptionsNavigation OptionsNavigation { get; private set; }
        public GridOptionsSelection OptionsSelection { get; private set; }
        public GridColumn FocusedColumn { get; set; }

        public object DataSource
        {
            get { return GridControl == null ? null : GridControl.DataSource; }
        }

        /// <summary>
        /// Counts data rows only; in DevExpress, RowCount counts the rows shown, group rows
        /// included and the rows of collapsed groups left out.
        /// </summary>
        public int RowCount
        {
            get { return _rows.Count; }
        }

        public int FocusedRowHandle
        {
            get { return _focused; }
            set
            {
                // The value is clamped to a data row handle, so -1 focuses row 0 and a group row
                // can't be focused from code, as it can in DevExpress by its negative handle; with
                // no rows the value is ignored.
                if (_rows.Count == 0) return;
                SelectAlone(Math.Max(0, Math.Min(value, _rows.Count - 1)));
                MakeVisible(_focused);
            }
        }

        public int TopRowIndex
        {
            get { return _top; }
            set
            {
                _top = Math.Max(0, Math.Min(value, VisibleRows().Count - VisibleRowCount));
                UpdateScrollBar();
                Invalidate();
            }
        }

        public int SelectedRowsCount
        {
            get { return _selected.Count; }
        }

        public object GetRowCellValue(int rowHandle, string fieldName)
        {
            if (rowHandle < 0 || rowHandle >= _rows.Count) return null;
            DataRow row = _rows[rowHandle].Row;
            if (row.Table.Columns.Contains(fieldName)) return row[fieldName];
            Dictionary<string, object> values;
            object value;
            if (_unbound.TryGetValue(row, out values) && values.TryGetValue(fieldName, out value)) return value;
            GridColumn column = Columns[fieldName];
            // CustomUnboundColumnData is raised in this stub only for reading, and only when
            // SetRowCellValue never stored a value for that row and field.
            if (column == null || column.UnboundType == UnboundColumnType.Bound || CustomUnboundColumnData == null) return null;
            var e = new CustomColumnDataEventArgs(column, rowHandle);
            CustomUnboundColumnData(this, e);
            return e.Value;
        }

        public void SetRowCellValue(int rowHandle, string fieldName, object value)
        {
            // A field the DataTable lacks is kept per DataRow by the view in this stub, so it
            // survives a re-sort but not a new DataSource; DevExpress stores no unbound values
            // itself and raises CustomUnboundColumnData with IsSetData for the handler to keep
            // them.
            if (rowHandle < 0 || rowHandle >= _rows.Count) return;
            DataRow row = _rows[rowHandle].Row;
            if (row.Table.Columns.Contains(fieldName))
            {
                row[fieldName] = value;
            }
            else
            {
                if (!_unbound.ContainsKey(row)) _unbound[row] = new Dictionary<string, object>();
                _unbound[row][fieldName] = value;
            }
            Invalidate();
        }

        public void SelectRow(int rowHandle)
        {
            // With MultiSelect off, this stub clears the selection and selects the row; in
            // DevExpress, SelectRow does nothing unless MultiSelect is on.
            if (rowHandle < 0 || rowHandle >= _rows.Count || _selected.Contains(rowHandle)) return;
            if (!OptionsSelection.MultiSelect) _selected.Clear();
            _selected.Add(rowHandle);
            Invalidate();
        }

        public void UnselectRow(int rowHandle)
        {
            _selected.Remove(rowHandle);
            Invalidate();
        }

        public void ClearSelection()
        {
            _selected.Clear();
            Invalidate();
        }

        public bool IsRowSelected(int rowHandle)
        {
            return _selected.Contains(rowHandle);
        }

        public int[] GetSelectedRows()
        {
            int[] rows = _selected.ToArray();
            Array.Sort(rows);
            return rows;
        }

        public void MoveBy(int delta)
        {
            FocusedRowHandle = _focused + delta;
        }

        /// <summary>0 for a group row (one level of grouping is done), 1 for a data row under a grouping.</summary>
        public int GetRowLevel(int rowHandle)
        {
            return rowHandle >= 0 && GroupColumn != null ? 1 : 0;
        }

        public object GetGroupRowValue(int rowHandle)
        {
            int group = -rowHandle - 1;
            VisibleRows();
            return rowHandle < 0 && group < _groupValues.Count ? _groupValues[group] : null;
        }

        public void ExpandAllGroups()
        {
            // Groups start collapsed after each new DataSource and can only be expanded all at
            // once; a click on a group row selects it but never expands or collapses it, unlike
            // DevExpress.
            _groupsExpanded = true;
            Invalidate();
            TopRowIndex = _top;
        }

        public void SaveLayoutToXml(string xmlFile)
        {
            // Only each column's width is written, and RestoreLayoutFromXml reads back widths
            // alone, matching columns by FieldName; DevExpress layouts also hold column order,
            // visibility, sorting and grouping, and match columns by Name.
            using (var writer = XmlWriter.Create(File.Create(xmlFile), new XmlWriterSettings { Indent = true, CloseOutput = true }))
            {
                writer.WriteStartElement("GridLayout");
                foreach (GridColumn column in Columns)
                {
                    writer.WriteStartElement("Column");
                    writer.WriteAttributeString("FieldName", column.FieldName);
                    writer.WriteAttributeString("Width", column.Width.ToString(CultureInfo.InvariantCulture));
                    writer.WriteEndElement();
                }
                writer.WriteEndElement();
            }
        }

        public void RestoreLayoutFromXml(string xmlFile)
        {
            var doc = new XmlDocument();
            using (Stream stream = File.OpenRead(xmlFile))
            {
                doc.Load(stream);
            }
            foreach (XmlElement element in doc.SelectNodes("/GridLayout/Column"))
            {
                GridColumn column = Columns[element.GetAttribute("FieldName")];
                if (column != null) column.Width = int.Parse(element.GetAttribute("Width"), CultureInfo.InvariantCulture);
            }
        }

        internal void Invalidate()
        {
            _visible = null;
            if (GridControl != null) GridControl.Invalidate();
        }

        /// <summary>The column the rows are grouped by, or null.</summary>
        private GridColumn GroupColumn
        {
            // Only the column with the lowest GroupIndex groups the rows; the other grouped
            // columns are just hidden, while DevExpress nests one group level for each grouped
            // column.
            get { return Columns.Where(c => c.GroupIndex >= 0).OrderBy(c => c.GroupIndex).FirstOrDefault(); }
        }

        private int CompareGroups(GridColumn column, object a, object b)
        {
            if (column == null) return 0;
            var e = new CustomColumnSortEventArgs(column, a, b);
            // Raised for the grouping column whatever its SortMode; in DevExpress,
            // CustomColumnGroup is raised only for a column whose SortMode is Custom.
            if (CustomColumnGroup != null) CustomColumnGroup(this, e);
            return e.Handled ? e.Result : CompareValues(a, b);
        }

        /// <summary>The rows shown, top to bottom: each group's row and, once the groups are expanded, its data rows.</summary>
        private List<int> VisibleRows()
        {
            if (_visible != null) return _visible;
            var visible = new List<int>();
            GridColumn column = GroupColumn;
            _groupValues.Clear();
            for (int i = 0; i < _rows.Count; i++)
            {
                if (column != null)
                {
                    object value = GetRowCellValue(i, column.FieldName);
                    if (_groupValues.Count == 0 || CompareGroups(column, _groupValues[_groupValues.Count - 1], value) != 0)
                    {
                        _groupValues.Add(value);
                        visible.Add(-_groupValues.Count);
                    }
                    if (!_groupsExpanded) continue;
                }
                visible.Add(i);
            }
            return _visible = visible;
        }

        /// <summary>The control's DataSource changed: take its rows, add columns for new fields, start at the first row.</summary>
        internal void DataChanged()
        {
            var view = DataSource as DataView;
            if (view != null)
            {
                foreach (DataColumn column in view.Table.Columns)
                {
                    Columns.AddField(column.ColumnName);
                }
            }
            _unbound.Clear();
            _selected.Clear();
            _top = 0;
            _groupsExpanded = false;
            Sort();
        }

        /// <summary>Orders the rows by their group, then by the sort column.</summary>
        internal void Sort()
        {
            var view = DataSource as DataView;
            List<DataRowView> rows = _rows = view == null ? new List<DataRowView>() : view.Cast<DataRowView>().ToList();
            // Only the first column with a SortOrder, in the order the columns were added, sorts
            // the rows within their groups, and groups always run in ascending order whatever the
            // group column's SortOrder; DevExpress sorts by several columns in SortIndex order and
            // orders groups by the group column's SortOrder.
            GridColumn sortColumn = Columns.FirstOrDefault(c => c.SortOrder != ColumnSortOrder.None), groupColumn = GroupColumn;
            object[] groups = rows.Select((r, i) => groupColumn == null ? null : GetRowCellValue(i, groupColumn.FieldName)).ToArray();
            IOrderedEnumerable<int> order = Enumerable.Range(0, rows.Count)
                .OrderBy(i => groups[i], Comparer<object>.Create((a, b) => CompareGroups(groupColumn, a, b)));
            if (sortColumn != null)
            {
                Comparer<object> comparer = Comparer<object>.Create(CompareValues);
                Func<int, object> key = i => rows[i].Row.Table.Columns.Contains(sortColumn.FieldName) ? rows[i].Row[sortColumn.FieldName] : null;
                order = sortColumn.SortOrder == ColumnSortOrder.Descending ? order.ThenByDescending(key, comparer) : order.ThenBy(key, comparer);
            }
            _rows = rows = order.Select(i => rows[i]).ToList();
            _visible = null;
            // Any sort, including one started by setting SortOrder or GroupIndex, drops the
            // selection and focuses the first row shown; DevExpress keeps the focused record after
            // sorting.
            _selected.Clear();
            _focused = _anchor = InvalidRowHandle;
            if (rows.Count > 0) SelectAlone(VisibleRows()[0]); // the first row shown: a group's row when grouped
            TopRowIndex = _top;
        }

        /// <summary>Focuses a row and selects it alone; from a group's row, the keys go on at its first data row.</summary>
        private void SelectAlone(int rowHandle)
        {
            _focused = rowHandle;
            _anchor = rowHandle >= 0 ? rowHandle : FirstRowOf(rowHandle);
            _selected.Clear();
            _selected.Add(rowHandle);
            Invalidate();
        }

        private int FirstRowOf(int groupRowHandle)
        {
            return VisibleRows().SkipWhile(r => r != groupRowHandle).FirstOrDefault(r => r >= 0);
        }

        private static int CompareValues(object a, object b)
        {
            bool noA = a == null || a is DBNull, noB = b == null || b is DBNull;
            if (noA || noB) return noB.CompareTo(noA);
            if (a.GetType() == b.GetType() && a is IComparable) return ((IComparable)a).CompareTo(b);
            return string.CompareOrdinal(a.ToString(), b.ToString());
        }

        internal int BestWidth(GridColumn column)
        {
            Font font = GridControl == null ? Control.DefaultFont : GridControl.Font;
            int width = TextRenderer.MeasureText(column.Caption, font).Width;
            for (int i = 0; i < _rows.Count; i++)
            {
                width = Math.Max(width, TextRenderer.MeasureText(GetDisplayText(i, column), font).Width);
            }
            return width + 8;
        }

        private string GetDisplayText(int rowHandle, GridColumn column)
        {
            object value = rowHandle < 0 ? GetGroupRowValue(rowHandle) : GetRowCellValue(rowHandle, column.FieldName);
            string text = Convert.ToString(value, CultureInfo.CurrentCulture);
            if (CustomColumnDisplayText == null) return text;
            var e = new CustomColumnDisplayTextEventArgs(column, rowHandle, value, text);
            CustomColumnDisplayText(this, e);
            return e.DisplayText;
        }

        private int RowHeight
        {
            get { return (GridControl == null ? Control.DefaultFont : GridControl.Font).Height + 8; }
        }

        private int VisibleRowCount
        {
            get { return GridControl == null ? 1 : Math.Max(1, GridControl.ClientSize.Height / RowHeight - 1); }
        }

        private int ViewWidth
        {
            get { return GridControl.ClientSize.Width - (_scrollBarShown ? GridControl.RowScrollBar.Width : 0); }
        }

        private void UpdateScrollBar()
        {
            if (GridControl == null) return;
            VScrollBar bar = GridControl.RowScrollBar;
            int count = VisibleRows().Count;
            _scrollBarShown = count > VisibleRowCount;
            bar.Visible = _scrollBarShown;
            bar.Maximum = Math.Max(0, count - 1);
            bar.LargeChange = VisibleRowCount;
            bar.Value = _top;
        }

        private void MakeVisible(int rowHandle)
        {
            int index = VisibleRows().IndexOf(rowHandle);
            if (index >= 0 && index < _top) TopRowIndex = index;
            else if (index >= _top + VisibleRowCount) TopRowIndex = index - VisibleRowCount + 1;
            else Invalidate();
        }

        /// <summary>The columns shown, in their order: visible and not grouped.</summary>
        private List<GridColumn> ShownColumns()
        {
            return Columns.VisibleOrder.Where(c => c.GroupIndex < 0).ToList();
        }

        private static bool IsFixed(GridColumn column)
        {
            return !column.OptionsColumn.AllowSize || (column.MaxWidth > 0 && column.Width >= column.MaxWidth);
        }

        /// <summary>
        /// Columns fill the view's width: fixed ones keep their width, and so does the column last given a width
        /// (while another can take the rest); the others share the rest by their widths.
        /// </summary>
        private int[] ShownWidths(List<GridColumn> columns)
        {
            int[] widths = new int[columns.Count];
            List<int> flexible = Enumerable.Range(0, columns.Count).Where(i => !IsFixed(columns[i])).ToList();
            int rest = ViewWidth, pinned = flexible.Count > 1 ? columns.IndexOf(_pinned) : -1;
            for (int i = 0; i < columns.Count; i++)
            {
                if (IsFixed(columns[i])) rest -= widths[i] = columns[i].Width;
            }
            if (flexible.Remove(pinned))
            {
                rest -= widths[pinned] = Math.Min(columns[pinned].Width, Math.Max(0, rest - MinColumnWidth));
            }
            rest = Math.Max(0, rest);
            int sum = flexible.Sum(i => columns[i].Width), given = 0;
            foreach (int i in flexible)
            {
                given += widths[i] = i == flexible[flexible.Count - 1] ? rest - given : (int)((long)rest * columns[i].Width / sum);
            }
            return widths;
        }

        internal void WidthSet(GridColumn column)
        {
            _pinned = column;
            Invalidate();
        }

        internal void Paint(Graphics g)
        {
            int rowHeight = RowHeight, width = ViewWidth, height = GridControl.ClientSize.Height;
            Font font = GridControl.Font;
            List<GridColumn> columns = ShownColumns();
            int[] widths = ShownWidths(columns);
            var format = new StringFormat(StringFormatFlags.NoWrap) { LineAlignment = StringAlignment.Center, Trimming = StringTrimming.EllipsisCharacter };
            g.Clear(GridControl.BackColor);

            for (int i = 0, x = 0; i < columns.Count; x += widths[i++])
            {
                var cell = new Rectangle(x, 0, widths[i], rowHeight);
                g.FillRectangle(SystemBrushes.Control, cell);
                g.DrawRectangle(SystemPens.ControlDark, cell.X, cell.Y, cell.Width - 1, cell.Height - 1);
                g.DrawString(columns[i].Caption, font, SystemBrushes.ControlText, Rectangle.Inflate(cell, -3, 0), format);
            }

            if (_rows.Count == 0)
            {
                if (DataSource != null && CustomDrawEmptyForeground != null)
                {
                    CustomDrawEmptyForeground(this, new CustomDrawEventArgs(g, new Rectangle(0, rowHeight, width, height - rowHeight)));
                }
                return;
            }

            List<int> visible = VisibleRows();
            for (int index = _top, y = rowHeight; index < visible.Count && y < height; index++, y += rowHeight)
            {
                int row = visible[index];
                if (row < 0)
                {
                    PaintGroupRow(g, row, new Rectangle(0, y, width, rowHeight), format);
                    if (row == _focused && GridControl.Focused) ControlPaint.DrawFocusRectangle(g, new Rectangle(0, y, width, rowHeight - 1));
                    continue;
                }
                var appearance = new AppearanceObject { Font = font, ForeColor = GridControl.ForeColor };
                if (RowStyle != null) RowStyle(this, new RowStyleEventArgs(row, appearance));
                if (!appearance.BackColor.IsEmpty)
                {
                    using (var brush = new SolidBrush(appearance.BackColor)) g.FillRectangle(brush, 0, y, width, rowHeight);
                }
                for (int i = 0, x = 0; i < columns.Count; x += widths[i++])
                {
                    var cell = new Rectangle(x, y, widths[i], rowHeight);
                    var e = new RowCellCustomDrawEventArgs(g, Rectangle.Inflate(cell, -2, -2), appearance.Clone(), row, columns[i], GetDisplayText(row, columns[i]));
                    if (CustomDrawCell != null) CustomDrawCell(this, e);
                    if (e.Handled) continue;
                    if (!e.Appearance.BackColor.IsEmpty)
                    {
                        using (var brush = new SolidBrush(e.Appearance.BackColor)) g.FillRectangle(brush, cell);
                    }
                    using (var brush = new SolidBrush(e.Appearance.ForeColor))
                    {
                        g.DrawString(e.DisplayText, e.Appearance.Font ?? font, brush, Rectangle.Inflate(cell, -3, 0), format);
                    }
                }
                g.DrawLine(SystemPens.ControlLight, 0, y + rowHeight - 1, width, y + rowHeight - 1);
                if (row == _focused && GridControl.Focused)
                {
                    ControlPaint.DrawFocusRectangle(g, new Rectangle(0, y, width, rowHeight - 1));
                }
            }
        }

        /// <summary>A group's row: the text of its value, which CustomDrawGroupRow may change, in the appearance it sets.</summary>
        private void PaintGroupRow(Graphics g, int rowHandle, Rectangle bounds, StringFormat format)
        {
            var appearance = new AppearanceObject { Font = GridControl.Font, ForeColor = GridControl.ForeColor, BackColor = SystemColors.Control };
            var info = new GridGroupRowInfo { Column = GroupColumn, RowHandle = rowHandle };
            // The group text is the value's display text alone; DevExpress's default group text
            // also names the column, with its caption before the value.
            info.GroupText = GetDisplayText(rowHandle, info.Column);
            var e = new RowObjectCustomDrawEventArgs(g, bounds, appearance, info);
            if (CustomDrawGroupRow != null) CustomDrawGroupRow(this, e);
            if (e.Handled) return;
            using (var brush = new SolidBrush(appearance.BackColor)) g.FillRectangle(brush, bounds);
            using (var brush = new SolidBrush(appearance.ForeColor))
            {
                g.DrawString(info.GroupText, appearance.Font, brush, Rectangle.Inflate(bounds, -3, 0), format);
            }
        }

        /// <summary>The column whose right border lies under x in the header, if it may be sized by the mouse.</summary>
        private GridColumn SizableColumnAt(int x)
        {
            List<GridColumn> columns = ShownColumns();
            int[] widths = ShownWidths(columns);
            for (int i = 0, right = 0; i < columns.Count; i++)
            {
                right += widths[i];
                if (Math.Abs(x - right) <= 3 && !IsFixed(columns[i]) && NextFlexible(columns, i) >= 0) return columns[i];
            }
            return null;
        }

        private static int NextFlexible(List<GridColumn> columns, int index)
        {
            return columns.FindIndex(index + 1, c => !IsFixed(c));
        }

        internal void MouseDown(MouseEventArgs e)
        {
            int rowHeight = RowHeight;
            // A left click in the header only starts sizing a column in this stub; in DevExpress a
            // header click also sorts by that column.
            if (e.Y < rowHeight)
            {
                _sizing = e.Button == MouseButtons.Left ? SizableColumnAt(e.X) : null;
                _sizingX = e.X;
                _sized = false;
                return;
            }
            List<int> visible = VisibleRows();
            int index = _top + (e.Y - rowHeight) / rowHeight;
            GridColumn column = ColumnAt(e.X);
            if (index >= visible.Count || column == null) return;
            int row = visible[index];
            if (row < 0)
            {
                if (e.Button == MouseButtons.Left) SelectAlone(row);
                return;
            }

            bool multi = OptionsSelection.MultiSelect;
            if (e.Button == MouseButtons.Left && multi && (Control.ModifierKeys & Keys.Shift) != 0)
            {
                SelectRange(row);
            }
            else if (e.Button == MouseButtons.Left && multi && (Control.ModifierKeys & Keys.Control) != 0)
            {
                if (_selected.Contains(row) && _selected.Count > 1) _selected.Remove(row);
                else if (!_selected.Contains(row)) _selected.Add(row);
                _focused = _anchor = row;
                Invalidate();
            }
            else if (e.Button == MouseButtons.Left)
            {
                FocusedRowHandle = row;
            }
            FocusedColumn = column;
            if (RowCellClick != null) RowCellClick(this, new RowCellClickEventArgs(e, row, column));
            if (RowClick != null) RowClick(this, new RowClickEventArgs(e, row));
        }

        private GridColumn ColumnAt(int x)
        {
            List<GridColumn> columns = ShownColumns();
            int[] widths = ShownWidths(columns);
            for (int i = 0, left = 0; i < columns.Count; left += widths[i++])
            {
                if (x >= left && x < left + widths[i]) return columns[i];
            }
            return null;
        }

        /// <summary>Selects the rows from the anchor to the given row and focuses that row.</summary>
        private void SelectRange(int row)
        {
            _selected.Clear();
            for (int i = Math.Min(_anchor, row); i <= Math.Max(_anchor, row); i++) _selected.Add(i);
            _focused = row;
            MakeVisible(row);
        }

        internal void MouseMove(MouseEventArgs e)
        {
            if (_sizing == null)
            {
                bool header = e.Y < RowHeight;
                GridControl.Cursor = header && SizableColumnAt(e.X) != null ? Cursors.VSplit : Cursors.Default;
                GridColumn column = header ? ColumnAt(e.X) : null;
                string tip = column == null ? null : column.ToolTip;
                if ((tip ?? "") != GridControl.HeaderToolTip.GetToolTip(GridControl)) GridControl.HeaderToolTip.SetToolTip(GridControl, tip);
                return;
            }
            // The sized column takes what the next flexible column gives; both keep at least the minimum width.
            List<GridColumn> columns = ShownColumns();
            int[] widths = ShownWidths(columns);
            int i = columns.IndexOf(_sizing), j = NextFlexible(columns, i);
            if (i < 0 || j < 0) return;
            int delta = Math.Max(MinColumnWidth - widths[i], Math.Min(e.X - _sizingX, widths[j] - MinColumnWidth));
            if (delta == 0) return;
            for (int k = 0; k < columns.Count; k++)
            {
                if (!IsFixed(columns[k])) columns[k].Width = widths[k];
            }
            columns[i].Width = widths[i] + delta;
            columns[j].Width = widths[j] - delta;
            _sizingX += delta;
            _sized = true;
        }

        internal void MouseUp()
        {
            GridColumn sized = _sized ? _sizing : null;
            _sizing = null;
            _sized = false;
            if (sized != null && ColumnWidthChanged != null) ColumnWidthChanged(this, new ColumnEventArgs(sized));
        }

        internal void KeyDown(KeyEventArgs e)
        {
            if (_rows.Count == 0) return;
            int to, from = _focused < 0 ? _anchor : _focused;
            if (_focused < 0 && (e.KeyCode == Keys.Down || e.KeyCode == Keys.PageDown)) from--; // a group's row stands before its first data row
            // Up, Down, Home and End step through data row handles here and never land on a group
            // row, while in DevExpress they move through the rows shown, group rows included.
            switch (e.KeyCode)
            {
                case Keys.Up: to = from - 1; break;
                case Keys.Down: to = from + 1; break;
                case Keys.PageUp: to = from - VisibleRowCount; break;
                case Keys.PageDown: to = from + VisibleRowCount; break;
                case Keys.Home: to = 0; break;
                case Keys.End: to = _rows.Count - 1; break;
                default: return;
            }
            to = Math.Max(0, Math.Min(to, _rows.Count - 1));
            if (e.Shift && OptionsSelection.MultiSelect) SelectRange(to);
            else FocusedRowHandle = to;
            e.Handled = true;
        }

        internal void RaiseKeyUp(KeyEventArgs e)
        {
            if (KeyUp != null) KeyUp(this, e);
        }
    }
}
