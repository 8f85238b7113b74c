// Stand-in for DevExpress XtraGrid's columns, written from RSSReader1's calls: a column shows one field of the rows
// (a field of the DataView, or an unbound one whose values the view keeps); the collection keeps their order.
using System;
using System.Collections;
using System.Collections.Generic;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        public OptionsColumn()
        {
            AllowEdit = true;
            AllowSize = true;
        }

        public DefaultBoolean AllowGroup { get; set; }
        /// <summary>
        /// Never read in this stub, where cells can't be edited; in DevExpress a true AllowEdit
        /// lets a cell open an editor.
        /// </summary>
        public bool AllowEdit { get; set; }
        public bool AllowSize { get; set; }
    }

    public class GridColumn
    {
        private string _caption;
        private int _width = 75;
        private int _groupIndex = -1;
        private ColumnSortOrder _sortOrder;

        public GridColumn()
        {
            OptionsColumn = new OptionsColumn();
        }

        internal GridView View { get; set; }
        internal GridColumnCollection Collection { get; set; }

        public string FieldName { get; set; }
        public string ToolTip { get; set; }
        /// <summary>
        /// Stored but never read in this stub, where rows sort by the view's own comparison of
        /// values; in DevExpress a Custom SortMode makes the view raise CustomColumnSort.
        /// </summary>
        public ColumnSortMode SortMode { get; set; }
        public UnboundColumnType UnboundType { get; set; }
        public OptionsColumn OptionsColumn { get; private set; }
        public int MaxWidth { get; set; }

        public string Caption
        {
            get { return _caption ?? FieldName; }
            set { _caption = value; Changed(); }
        }

        public int Width
        {
            get { return MaxWidth > 0 ? Math.Min(_width, MaxWidth) : _width; }
            set
            {
                _width = Math.Max(1, value);
                if (View != null) View.WidthSet(this);
            }
        }

        /// <summary>A grouped column (index 0 and up) is not shown as a column: the view groups its rows by it.</summary>
        public int GroupIndex
        {
            get { return _groupIndex; }
            set
            {
                _groupIndex = value;
                if (View != null) View.Sort();
            }
        }

        public ColumnSortOrder SortOrder
        {
            get { return _sortOrder; }
            set
            {
                _sortOrder = value;
                if (View != null) View.Sort();
            }
        }

        public bool Visible
        {
            get { return VisibleIndex >= 0; }
            set
            {
                if (value != Visible) VisibleIndex = value ? int.MaxValue : -1;
            }
        }

        /// <summary>The place among the visible columns, -1 when hidden; setting it moves the column there.</summary>
        public int VisibleIndex
        {
            get { return Collection == null ? -1 : Collection.VisibleOrder.IndexOf(this); }
            set
            {
                if (Collection == null) return;
                List<GridColumn> order = Collection.VisibleOrder;
                order.Remove(this);
                if (value >= 0) order.Insert(Math.Min(value, order.Count), this);
                Changed();
            }
        }

        public int GetBestWidth()
        {
            return View == null ? Width : View.BestWidth(this);
        }

        public void UnGroup()
        {
            GroupIndex = -1;
        }

        private void Changed()
        {
            if (View != null) View.Invalidate();
        }
    }

    public class GridColumnCollection : IEnumerable<GridColumn>
    {
        private readonly GridView _view;
        private readonly List<GridColumn> _columns = new List<GridColumn>();

        internal readonly List<GridColumn> VisibleOrder = new List<GridColumn>();

        internal GridColumnCollection(GridView view)
        {
            _view = view;
        }

        /// <summary>The first column of the field, or null.</summary>
        public GridColumn this[string fieldName]
        {
            get { return ColumnByFieldName(fieldName); }
        }

        public GridColumn ColumnByFieldName(string fieldName)
        {
            return _columns.Find(c => c.FieldName == fieldName);
        }

        /// <summary>A new column of the field; the field's column when it has one already.</summary>
        public GridColumn AddField(string fieldName)
        {
            // A field that already has a column gives that column back in this stub; in
            // DevExpress, AddField adds a new column each time, so one field may have several
            // columns.
            if (this[fieldName] != null) return this[fieldName];
            var column = new GridColumn { FieldName = fieldName, View = _view, Collection = this };
            _columns.Add(column);
            VisibleOrder.Add(column);
            _view.Invalidate();
            return column;
        }

        public void Remove(GridColumn column)
        {
            if (column == null) return;
            _columns.Remove(column);
            VisibleOrder.Remove(column);
            column.Collection = null;
            _view.Invalidate();
        }

        public IEnumerator<GridColumn> GetEnumerator()
        {
            return _columns.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
