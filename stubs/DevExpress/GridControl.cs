// Stand-in for DevExpress XtraGrid's GridControl with the small types of DevExpress.Utils and DevExpress.Data,
// written from RSSReader1's calls: a plain control that shows the rows of its DataSource (a DataView)
// through its main GridView, which paints them and takes the mouse and the keys (see GridView.cs).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { Default, True, False }

    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
    }

    /// <summary>Colours and font of a row, a cell or a control part; empty colours are not painted.</summary>
    public class AppearanceObject
    {
        public AppearanceObject()
        {
            Options = new AppearanceOptions();
        }

        public Font Font { get; set; }
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
        public AppearanceOptions Options { get; private set; }

        internal AppearanceObject Clone()
        {
            return new AppearanceObject { Font = Font, BackColor = BackColor, ForeColor = ForeColor };
        }
    }
}

namespace DevExpress.Data
{
    public enum ColumnSortOrder { None, Ascending, Descending }

    public enum UnboundColumnType { Bound, Integer }
}

namespace DevExpress.XtraGrid
{
    public enum ColumnSortMode { Default, Custom }

    public class GridLevelNode
    {
        public GridLevelNode()
        {
            Nodes = new List<GridLevelNode>();
        }

        public string RelationName { get; set; }
        public List<GridLevelNode> Nodes { get; private set; }
    }

    public class EmbeddedNavigator
    {
        public EmbeddedNavigator()
        {
            Appearance = new AppearanceObject();
        }

        public AppearanceObject Appearance { get; private set; }
    }

    public class GridControl : Control, ISupportInitialize
    {
        private object _dataSource;

        /// <summary>The bar that scrolls the rows; the view shows it when they don't fit.</summary>
        internal readonly VScrollBar RowScrollBar = new VScrollBar { Dock = DockStyle.Right, Visible = false };

        /// <summary>Shows the ToolTip of the column header under the mouse.</summary>
        internal readonly ToolTip HeaderToolTip = new ToolTip();

        public GridControl()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint
                | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = Color.White;
            EmbeddedNavigator = new EmbeddedNavigator();
            LevelTree = new GridLevelNode();
            ViewCollection = new List<BaseView>();
            RowScrollBar.Scroll += delegate(object sender, ScrollEventArgs e)
            {
                if (View != null) View.TopRowIndex = e.NewValue;
            };
            Controls.Add(RowScrollBar);
        }

        public EmbeddedNavigator EmbeddedNavigator { get; private set; }
        public GridLevelNode LevelTree { get; private set; }
        public List<BaseView> ViewCollection { get; private set; }
        public BaseView MainView { get; set; }

        public object DataSource
        {
            get { return _dataSource; }
            set
            {
                // Only a DataView gives rows in this stub, since the view reads the source as a
                // DataView; DevExpress also binds other sources, such as a DataTable, an IList or
                // a BindingSource.
                _dataSource = value;
                if (View != null) View.DataChanged();
            }
        }

        private GridView View
        {
            get { return MainView as GridView; }
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        protected override bool IsInputKey(Keys keyData)
        {
            Keys key = keyData & Keys.KeyCode;
            return key == Keys.Up || key == Keys.Down || base.IsInputKey(keyData);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (View != null) View.Paint(e.Graphics);
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            if (View != null) View.TopRowIndex = View.TopRowIndex;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            if (View != null) View.MouseDown(e);
            base.OnMouseDown(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            if (View != null) View.MouseMove(e);
            base.OnMouseMove(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (View != null) View.MouseUp();
            base.OnMouseUp(e);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            if (View != null) View.TopRowIndex -= e.Delta / 120 * 3;
            base.OnMouseWheel(e);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (View != null) View.KeyDown(e);
            base.OnKeyDown(e);
        }

        protected override void OnKeyUp(KeyEventArgs e)
        {
            if (View != null) View.RaiseKeyUp(e);
            base.OnKeyUp(e);
        }

        protected override void OnGotFocus(EventArgs e)
        {
            Invalidate();
            base.OnGotFocus(e);
        }

        protected override void OnLostFocus(EventArgs e)
        {
            Invalidate();
            base.OnLostFocus(e);
        }
    }
}
