// Stand-in for the MidaVan SGGrid ActiveX control: keeps what is set, paints the cells' text in a plain table, raises the control's events.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using MidaVan;

namespace MidaVanGrid
{
    /// <summary>
    /// The grid for AxMidaVan.AxSGGrid. Rows and columns are counted by position, the first HeadingRowCount rows and
    /// HeadingColCount columns being headings. Events go to the sinks advised on DIsgGridEvents.
    /// </summary>
    [Guid("32B72621-377C-4BB3-B51E-64310F0D5C01")]
    public class Grid : AxHostStandIn.StandInControl, IsgGrid
    {
        internal readonly List<Column> columns = new List<Column>();
        internal readonly List<RowData> rows = new List<RowData>();
        internal readonly List<StyleCondition> conditions = new List<StyleCondition>();
        internal readonly StyleList styles = new StyleList();
        internal float? headingHeight;
        private readonly Dictionary<string, object> props = new Dictionary<string, object>();
        private readonly GroupList groups;
        private readonly GridSelection selection;
        private readonly GridPrintSettings printSettings;
        private readonly VScrollBar vScroll = new VScrollBar { Dock = DockStyle.Right };
        private readonly HScrollBar hScroll = new HScrollBar { Dock = DockStyle.Bottom };
        private readonly ToolTip tip = new ToolTip();
        private readonly Timer tipTimer = new Timer();
        private AxHostStandIn.OleFont headingFont, gridFont;
        private int nextKey = 1, headingRows = 1, row = 1, col = 1, topRow = 1, leftCol = 1, mouseRow = -1, mouseCol = -1;
        private int dragCol = -1, dragGroup = -1, resizeCol = -1;
        private float resizeWidth;
        private object dataSource;

        public Grid() : base(typeof(DIsgGridEvents))
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.Selectable, true);
            groups = new GroupList(this);
            selection = new GridSelection(this);
            printSettings = new GridPrintSettings(this);
            columns.Add(new Column(this, ""));
            Controls.Add(vScroll);
            Controls.Add(hScroll);
            vScroll.Scroll += (s, e) => ScrollTo(HeadingRowCount + e.NewValue, LeftCol);
            hScroll.Scroll += (s, e) => ScrollTo(TopRow, FixedCols + e.NewValue);
            tipTimer.Tick += (s, e) => ShowCellTip();
        }

        private void Raise(Action<DIsgGridEvents> raise)
        {
            foreach (DIsgGridEvents sink in Sinks<DIsgGridEvents>())
                raise(sink);
        }

        private T P<T>(T value, [CallerMemberName] string name = null)
        {
            object stored;
            return props.TryGetValue(name, out stored) ? (T)stored : value;
        }

        private void S(object value, [CallerMemberName] string name = null)
        {
            props[name] = value;
            Invalidate();
        }

        // Properties kept as set.
        public uint ColorEven { get { return P(0xFFFFFFu); } set { S(value); } }
        public uint ColorOdd { get { return P(0xF0F0F0u); } set { S(value); } }
        public sgResizeAnimation UserResizeAnimate { get { return P(default(sgResizeAnimation)); } set { S(value); } }
        /// <summary>
        /// Version always returns the same fixed text in this stub, where the SGGrid control
        /// returns its own version string.
        /// </summary>
        public string Version { get { return "stand-in"; } }
        public sgUserResizing UserResizing { get { return P(sgUserResizing.sgResizeCols); } set { S(value); } }
        public float RowHeightMin { get { return P(0f); } set { S(value); } }
        public float RowHeightMax { get { return P(0f); } set { S(value); } }
        public float ColWidthMin { get { return P(0f); } set { S(value); } }
        public float ColWidthMax { get { return P(0f); } set { S(value); } }
        public sgUserRowColDrag UserDragging { get { return P(sgUserRowColDrag.sgDragNone); } set { S(value); } }
        public sgUserRowColHide UserHiding { get { return P(sgUserRowColHide.sgUserHideNone); } set { S(value); } }
        public bool RedrawEnabled { get { return P(true); } set { S(value); } }
        public float CellPadding { get { return P(2f); } set { S(value); } }
        public sgCellBkgStyle CellBkgStyle { get { return P(default(sgCellBkgStyle)); } set { S(value); } }
        public uint CellBackColor { get { return P(0xFFFFFFu); } set { S(value); } }
        public uint CellForeColor { get { return P(0u); } set { S(value); } }
        public sgFocusRect FocusRect { get { return P(default(sgFocusRect)); } set { S(value); } }
        public uint FocusRectColor { get { return P(0u); } set { S(value); } }
        public int FocusRectLineWidth { get { return P(1); } set { S(value); } }
        public sgNavigationWrapMode NavigationWrapMode { get { return P(default(sgNavigationWrapMode)); } set { S(value); } }
        public bool SkipReadOnly { get { return P(false); } set { S(value); } }
        public float DefaultColWidth { get { return P(64f); } set { S(value); } }
        public float DefaultRowHeight { get { return P(18f); } set { S(value); } }
        public uint CellsBorderColor { get { return P(0xC0C0C0u); } set { S(value); } }
        public bool CellsBorderVisible { get { return P(false); } set { S(value); } }
        public sgDataMode DataMode { get { return P(sgDataMode.sgdmData); } set { S(value); } }
        public bool RowNumbering { get { return P(false); } set { S(value); } }
        public bool EqualRowHeight { get { return P(false); } set { S(value); } }
        public bool EqualColWidth { get { return P(false); } set { S(value); } }
        public bool AutoResizeHeadings { get { return P(false); } set { S(value); } }
        public bool GroupByBoxVisible { get { return P(false); } set { S(value); } }
        public string GroupByBoxText { get { return P("Drag a column header here to group by that column"); } set { S(value); } }
        public bool ColumnClickSort { get { return P(false); } set { S(value); } }
        /// <summary>
        /// AllowEdit, AllowDelete and AllowAddNew are only stored in this stub, which has no cell
        /// editor and no new-row line, so users can't type into cells whatever is set; the SGGrid
        /// control lets them edit cells when AllowEdit is on.
        /// </summary>
        public bool AllowEdit { get { return P(false); } set { S(value); } }
        public bool AllowDelete { get { return P(false); } set { S(value); } }
        public bool AllowAddNew { get { return P(false); } set { S(value); } }
        public sgSelectionMode SelectionMode { get { return P(sgSelectionMode.sgSelectionCell); } set { S(value); } }
        public sgMultiSelect MultiSelect { get { return P(sgMultiSelect.sgMultiSelectNone); } set { S(value); } }
        public bool FitLastColumn { get { return P(false); } set { S(value); } }
        public sgEvenOddStyle EvenOddStyle { get { return P(sgEvenOddStyle.sgEvenOddNone); } set { S(value); } }
        public bool HeadingWordWrap { get { return P(false); } set { S(value); } }
        public sgCellTip CellTips { get { return P(default(sgCellTip)); } set { S(value); } }
        public int CellTipsDelay { get { return P(500); } set { S(value); } }
        public sgPicAlignment BkgPictureAlignment { get { return P(default(sgPicAlignment)); } set { S(value); } }
        public sgScrollBar ScrollBars { get { return P(sgScrollBar.sgScrollBarsBoth); } set { S(value); } }
        public sgScrollTip ScrollBarTips { get { return P(default(sgScrollTip)); } set { S(value); } }
        public bool ScrollBarTrack { get { return P(false); } set { S(value); } }
        public sgGridLineStyle GridLines { get { return P(sgGridLineStyle.sgGridSolid); } set { S(value); } }
        public uint GridLinesColor { get { return P(0xC0C0C0u); } set { S(value); } }
        public sgAutoResize AutoResize { get { return P(default(sgAutoResize)); } set { S(value); } }
        public int FrozenColCount { get { return P(0); } set { S(value); } }
        public int FrozenRowCount { get { return P(0); } set { S(value); } }

        /// <summary>
        /// Setting DataSource here only keeps the object and raises DataSourceChanged; no rows are
        /// read from it, whereas the bound SGGrid control fills its rows from the source, so data
        /// reaches this stub only through DataRowCount, cell values, LoadArray or ImportDataString.
        /// </summary>
        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; Raise(s => s.DataSourceChanged()); }
        }

        stdole.IFontDisp IsgGrid.Font
        {
            get { return gridFont ?? (gridFont = new AxHostStandIn.OleFont(Font)); }
            set { let_Font(value); }
        }

        public void let_Font(stdole.IFontDisp Res)
        {
            gridFont = GridStyle.Copy(Res);
            Font = gridFont == null ? DefaultFont : gridFont.ToFont();
        }

        public void let_HeadingFont(stdole.IFontDisp Res)
        {
            headingFont = GridStyle.Copy(Res);
            Invalidate();
        }

        // Shape of the grid.
        public int HeadingRowCount
        {
            get { return headingRows; }
            set { headingRows = value; topRow = Math.Max(topRow, value); Invalidate(); }
        }

        /// <summary>The leading columns that hold the row headings; setting it adds or removes heading columns in front.</summary>
        public int HeadingColCount
        {
            get { return P(1); }
            set
            {
                for (int n = HeadingColCount; n < value; n++)
                    columns.Insert(0, new Column(this, ""));
                for (int n = HeadingColCount; n > value && columns.Count > 0; n--)
                    columns.RemoveAt(0);
                S(value);
                leftCol = Math.Max(leftCol, value);
            }
        }

        public int RowCount { get { return HeadingRowCount + rows.Count; } }
        public int ColCount { get { return columns.Count; } }

        public int DataRowCount
        {
            get { return rows.Count; }
            set
            {
                while (rows.Count < value)
                    rows.Add(NewRow());
                if (rows.Count > value)
                    rows.RemoveRange(value, rows.Count - value);
                Invalidate();
            }
        }

        public SGColumns Columns { get { return new ColumnList(this); } }
        public SGRows Rows { get { return new RowList(this); } }
        public SGStyles Styles { get { return styles; } }
        public SGGroups Groups { get { return groups; } }
        public SGSelection Selection { get { return selection; } }
        public SGStyleConditions CellStyleConditions { get { return new StyleConditionList(this, null); } }
        public SGPrintSettings PrintSettings { get { return printSettings; } }
        public SGArray Array { get { return new DataArray(this); } }
        public SGRange ExportRange { get { return new Range(this, sgRangeType.sgCellRange, HeadingColCount, HeadingRowCount, ColCount - 1, RowCount - 1); } }

        public int Row { get { return row; } set { row = value; Invalidate(); } }
        public int Col { get { return col; } set { col = value; Invalidate(); } }
        public int MouseRow { get { return mouseRow; } }
        public int MouseCol { get { return mouseCol; } }

        public SGCell CurrentCell
        {
            get { return row >= HeadingRowCount && row < RowCount && col < ColCount ? new Cell(this, row, col) : null; }
        }

        public object Value
        {
            get { return CellValue(row, col); }
            set { new Cell(this, row, col).Value = value; }
        }

        public int TopRow { get { return topRow; } set { ScrollTo(value, leftCol); } }
        public int LeftCol { get { return leftCol; } set { ScrollTo(topRow, value); } }
        public float ClientWidth { get { return DataArea.Width; } }
        public float ClientHeight { get { return DataArea.Height; } }

        public int VisibleRows
        {
            get
            {
                float y = HeadingBottom;
                int n = 0;
                for (int p = topRow; p < RowCount && y < DataArea.Bottom; p++)
                    if (rows[p - HeadingRowCount].visible) { y += new GridRow(this, p).Height; n++; }
                return n;
            }
        }

        // Cells.
        internal RowData NewRow()
        {
            return new RowData { key = nextKey++ };
        }

        internal RowData DataRow(int position)
        {
            return position < HeadingRowCount || position >= RowCount ? null : rows[position - HeadingRowCount];
        }

        internal object CellValue(int position, int column)
        {
            if (position < HeadingRowCount)
                return columns[column].Caption;
            RowData data = DataRow(position);
            CellData cell = data == null ? null : data.Cell(columns[column], false);
            if ((cell == null || cell.value == null) && column < HeadingColCount && RowNumbering)
                return position - HeadingRowCount + 1;
            return cell == null ? null : cell.value;
        }

        /// <summary>The value as shown: formatted by the cell's Format, a VB format string.</summary>
        internal string CellText(int position, int column)
        {
            object value = CellValue(position, column);
            string format = Effective(position, column, s => s.format);
            if (value == null || value is DBNull)
                return "";
            if (string.IsNullOrEmpty(format) || format == "General" || format == "FormatText Event" || value is string)
                return Convert.ToString(value, CultureInfo.CurrentCulture);
            return Microsoft.VisualBasic.Strings.Format(value, format);
        }

        internal void SetRowData(RowData data, string rowData, string separator)
        {
            string[] fields = rowData.Split(new[] { separator }, StringSplitOptions.None);
            while (columns.Count < HeadingColCount + fields.Length)
                columns.Add(new Column(this, ""));
            for (int i = 0; i < fields.Length; i++)
                data.Cell(columns[HeadingColCount + i], true).value = fields[i];
            Invalidate();
        }

        internal void RemoveCells(Column column)
        {
            rows.ForEach(r => r.cells.Remove(column));
        }

        private GridStyle CellStyle(int position, int column)
        {
            RowData data = DataRow(position);
            CellData cell = data == null ? null : data.Cell(columns[column], false);
            return cell == null ? null : cell.style;
        }

        /// <summary>A style field as it applies to a cell: the cell's own, its column's, the matching condition's, then the base style.</summary>
        private T Effective<T>(int position, int column, Func<GridStyle, T> field) where T : class
        {
            foreach (GridStyle style in StyleChain(position, column))
                if (field(style) != null)
                    return field(style);
            return null;
        }

        private T? Effective<T>(int position, int column, Func<GridStyle, T?> field) where T : struct
        {
            foreach (GridStyle style in StyleChain(position, column))
                if (field(style).HasValue)
                    return field(style);
            return null;
        }

        private IEnumerable<GridStyle> StyleChain(int position, int column)
        {
            if (position < HeadingRowCount || column < HeadingColCount)
            {
                if (column < columns.Count && position >= HeadingRowCount)
                    yield return columns[column].style;
                yield return (GridStyle)styles["Heading"];
                yield break;
            }
            GridStyle cell = CellStyle(position, column);
            if (cell != null)
                yield return cell;
            object value = CellValue(position, column);
            foreach (StyleCondition c in conditions)
                if ((string.IsNullOrEmpty(c.ConditionColKey) || c.ConditionColKey == columns[column].Key) && styles.Contains(c.StyleName)
                    && GridCondition.Test(c.condition.Operator, value, c.condition.Value1, c.condition.Value2))
                    yield return (GridStyle)styles[c.StyleName];
            yield return columns[column].style;
            if (columns[column].Frozen)
                yield return (GridStyle)styles["Frozen"];
            yield return (GridStyle)styles["Normal"];
        }

        // Geometry, in pixels of this control.
        private int GroupBoxHeight { get { return GroupByBoxVisible ? 28 : 0; } }
        private float HeadingBottom { get { return GroupBoxHeight + Enumerable.Range(0, HeadingRowCount).Sum(p => new GridRow(this, p).Height); } }

        private Rectangle DataArea
        {
            get
            {
                Rectangle r = ClientRectangle;
                if (vScroll.Visible) r.Width -= vScroll.Width;
                if (hScroll.Visible) r.Height -= hScroll.Height;
                return r;
            }
        }

        /// <summary>The columns that stay in place: the heading columns, the frozen ones after them.</summary>
        private int FixedCols
        {
            get
            {
                int n = Math.Min(HeadingColCount, columns.Count);
                while (n < columns.Count && (columns[n].Frozen || n < HeadingColCount + FrozenColCount))
                    n++;
                return n;
            }
        }

        private IEnumerable<int> VisibleColumns()
        {
            for (int c = 0; c < columns.Count; c++)
                if (!columns[c].Hidden && (c < FixedCols || c >= leftCol))
                    yield return c;
        }

        private IEnumerable<int> VisibleRowPositions()
        {
            for (int p = 0; p < HeadingRowCount; p++)
                yield return p;
            for (int p = Math.Max(topRow, HeadingRowCount); p < RowCount; p++)
                if (rows[p - HeadingRowCount].visible)
                    yield return p;
        }

        internal float ColumnLeft(int column)
        {
            float x = 0;
            foreach (int c in VisibleColumns())
            {
                if (c == column)
                    return x;
                x += columns[c].Width;
            }
            return -1;
        }

        internal float RowTop(int position)
        {
            float y = GroupBoxHeight;
            foreach (int p in VisibleRowPositions())
            {
                if (p == position)
                    return y;
                y += new GridRow(this, p).Height;
            }
            return -1;
        }

        private bool HitCell(float x, float y, out int position, out int column)
        {
            position = column = -1;
            float left = 0, top = GroupBoxHeight;
            foreach (int c in VisibleColumns())
            {
                if (x >= left && x < left + columns[c].Width) { column = c; break; }
                left += columns[c].Width;
            }
            foreach (int p in VisibleRowPositions())
            {
                float h = new GridRow(this, p).Height;
                if (y >= top && y < top + h) { position = p; break; }
                top += h;
            }
            return position >= 0 && column >= 0;
        }

        internal void EnsureVisible(int position, int column)
        {
            int top = topRow, left = leftCol;
            if (position >= HeadingRowCount && (position < topRow || RowTop(position) < 0 || RowTop(position) + new GridRow(this, position).Height > DataArea.Bottom))
                top = position;
            if (column >= FixedCols && (column < leftCol || ColumnLeft(column) < 0 || ColumnLeft(column) + columns[column].Width > DataArea.Right))
                left = column;
            ScrollTo(top, left);
        }

        private void ScrollTo(int top, int left)
        {
            top = Math.Max(HeadingRowCount, Math.Min(top, Math.Max(HeadingRowCount, RowCount - 1)));
            left = Math.Max(FixedCols, Math.Min(left, Math.Max(FixedCols, ColCount - 1)));
            if (top == topRow && left == leftCol)
                return;
            int oldTop = topRow, oldLeft = leftCol;
            topRow = top;
            leftCol = left;
            Invalidate();
            Raise(s => s.AfterScroll(oldTop, oldLeft, top, left));
        }

        // Painting: the cells' text in a plain table.
        protected override void OnPaint(PaintEventArgs e)
        {
            if (!RedrawEnabled)
                return;
            Graphics g = e.Graphics;
            g.Clear(ColorTranslator.FromOle((int)((GridStyle)styles["Normal"]).BackColor));
            if (GroupByBoxVisible)
            {
                Rectangle box = new Rectangle(0, 0, Width, GroupBoxHeight);
                g.FillRectangle(SystemBrushes.ControlDark, box);
                string text = groups.Count == 0 ? GroupByBoxText : string.Join("  >  ", groups.items.Select(x => CaptionOf(x.GroupingColumn)));
                TextRenderer.DrawText(g, text, Font, box, SystemColors.ControlLightLight, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            }
            using (Pen line = new Pen(ColorTranslator.FromOle((int)GridLinesColor)))
            {
                float y = GroupBoxHeight;
                foreach (int p in VisibleRowPositions())
                {
                    float h = new GridRow(this, p).Height;
                    if (y > DataArea.Bottom)
                        break;
                    float x = 0;
                    foreach (int c in VisibleColumns())
                    {
                        float w = columns[c].Width;
                        if (x > DataArea.Right)
                            break;
                        PaintCell(g, p, c, Rectangle.Round(new RectangleF(x, y, w, h)));
                        if (GridLines != 0)
                            g.DrawRectangle(line, x, y, w - 1, h - 1);
                        x += w;
                    }
                    y += h;
                }
            }
            UpdateScrollBars();
        }

        private void PaintCell(Graphics g, int p, int c, Rectangle r)
        {
            bool heading = p < HeadingRowCount || c < HeadingColCount;
            bool selected = !heading && selection.IsCellSelected(p, c);
            uint? back = selected ? ((GridStyle)styles["Selection"]).back : Effective(p, c, s => s.back);
            if (!heading && !selected && EvenOddStyle != sgEvenOddStyle.sgEvenOddNone && CellStyle(p, c) == null && columns[c].style.back == null)
                back = (p - HeadingRowCount) % 2 == 0 ? ColorEven : ColorOdd;
            uint fore = (selected ? ((GridStyle)styles["Selection"]).fore : null) ?? Effective(p, c, s => s.fore) ?? CellForeColor;
            using (SolidBrush brush = new SolidBrush(ColorTranslator.FromOle((int)(back ?? CellBackColor))))
                g.FillRectangle(brush, r);
            string text = CellText(p, c);
            if (!heading && Effective(p, c, s => s.format) == "FormatText Event")
            {
                object value = CellValue(p, c);
                int key = DataRow(p).key;
                Raise(s => s.FormatText(key, c, sgCellKind.sgCellStandard, ref value));
                text = Convert.ToString(value, CultureInfo.CurrentCulture);
            }
            Font font = heading && headingFont != null ? headingFont.ToFont() : Effective(p, c, s => s.font == null ? null : s.font.ToFont()) ?? Font;
            TextFormatFlags flags = TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix | Align(Effective(p, c, s => s.alignment) ?? sgAlignment.sgDefault, CellValue(p, c));
            if ((heading ? HeadingWordWrap : Effective(p, c, s => s.wordWrap) ?? false))
                flags |= TextFormatFlags.WordBreak;
            int pad = (int)CellPadding;
            TextRenderer.DrawText(g, text, font, Rectangle.Inflate(r, -pad, 0), ColorTranslator.FromOle((int)fore), flags);
            if (p == row && c == col && Focused)
                ControlPaint.DrawFocusRectangle(g, r);
        }

        private static TextFormatFlags Align(sgAlignment alignment, object value)
        {
            switch (alignment)
            {
                case sgAlignment.sgLeftTop: return TextFormatFlags.Left | TextFormatFlags.Top;
                case sgAlignment.sgCenterTop: return TextFormatFlags.HorizontalCenter | TextFormatFlags.Top;
                case sgAlignment.sgCenterCenter: return TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter;
                case sgAlignment.sgCenterBottom: return TextFormatFlags.HorizontalCenter | TextFormatFlags.Bottom;
                case sgAlignment.sgRightTop: return TextFormatFlags.Right | TextFormatFlags.Top;
                case sgAlignment.sgRight:
                case sgAlignment.sgRightPadded: return TextFormatFlags.Right | TextFormatFlags.VerticalCenter;
                case sgAlignment.sgDefault:
                case sgAlignment.sgAlignNumber:
                    return (value is string || value == null ? TextFormatFlags.Left : TextFormatFlags.Right) | TextFormatFlags.VerticalCenter;
                default: return TextFormatFlags.Left | TextFormatFlags.VerticalCenter;
            }
        }

        private string CaptionOf(string key)
        {
            Column column = columns.Find(x => x.Key == key);
            return column == null ? key : column.Caption;
        }

        private void UpdateScrollBars()
        {
            vScroll.Visible = ((int)ScrollBars & 2) != 0;
            hScroll.Visible = ((int)ScrollBars & 1) != 0;
            vScroll.Maximum = Math.Max(0, rows.Count - 1);
            vScroll.LargeChange = Math.Max(1, VisibleRows);
            vScroll.Value = Math.Min(vScroll.Maximum, Math.Max(0, topRow - HeadingRowCount));
            hScroll.Maximum = Math.Max(0, ColCount - FixedCols - 1);
            hScroll.Value = Math.Min(hScroll.Maximum, Math.Max(0, leftCol - FixedCols));
        }

        // Mouse and keys: the control's events as the COM control raises them.
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            BeginInvoke(new MethodInvoker(() => Raise(s => s.OnInit())));
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            short button = Button(e.Button), shift = Shift();
            Raise(s => s.MouseDown(button, shift, e.X, e.Y));
            int p, c;
            if (GroupByBoxVisible && e.Y < GroupBoxHeight)
            {
                dragGroup = groups.Count == 0 ? -1 : 1 + Math.Min(groups.Count - 1, e.X * groups.Count / Math.Max(1, Width));
                return;
            }
            if (!HitCell(e.X, e.Y, out p, out c))
                return;
            if (p < HeadingRowCount)
            {
                if (UserResizing != 0 && e.X >= ColumnLeft(c) + columns[c].Width - 4)
                {
                    resizeCol = c;
                    resizeWidth = columns[c].Width;
                }
                else
                    dragCol = c;
                return;
            }
            MoveTo(p, Math.Max(c, HeadingColCount));
            Select(p, c, (shift & 2) != 0);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            short button = Button(e.Button), shift = Shift();
            Raise(s => s.MouseMove(button, shift, e.X, e.Y));
            if (resizeCol >= 0)
            {
                columns[resizeCol].Width = Math.Max(4, e.X - ColumnLeft(resizeCol));
                return;
            }
            int p, c;
            HitCell(e.X, e.Y, out p, out c);
            if (p != mouseRow || c != mouseCol)
            {
                mouseRow = p;
                mouseCol = c;
                tip.Hide(this);
                tipTimer.Stop();
                if (CellTips != 0 && p >= 0 && c >= 0)
                {
                    tipTimer.Interval = Math.Max(1, CellTipsDelay);
                    tipTimer.Start();
                }
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            short button = Button(e.Button), shift = Shift();
            Raise(s => s.MouseUp(button, shift, e.X, e.Y));
            int p, c;
            bool onCell = HitCell(e.X, e.Y, out p, out c);
            if (resizeCol >= 0)
            {
                int resized = resizeCol;
                bool cancel = false;
                resizeCol = -1;
                Raise(s => s.ColResize(resized, ref cancel));
                if (cancel)
                    columns[resized].Width = resizeWidth;
            }
            else if (dragCol >= 0)
            {
                int dragged = dragCol;
                dragCol = -1;
                if (GroupByBoxVisible && e.Y < GroupBoxHeight)
                    ChangeGroups(sgGroupOperation.sgAdd, dragged);
                else if (onCell && p < HeadingRowCount && c != dragged && UserDragging != sgUserRowColDrag.sgDragNone)
                    MoveColumn(dragged, c);
                else if (onCell && p < HeadingRowCount && c == dragged)
                    HeadingClick(c);
            }
            else if (dragGroup > 0)
            {
                int dragged = dragGroup;
                dragGroup = -1;
                if (e.Y >= GroupBoxHeight)
                    ChangeGroups(sgGroupOperation.sgRemove, dragged);
                else
                    Raise(s => s.GroupByBoxHeaderClick(dragged));
            }
        }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            Raise(s => s.Click());
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            Raise(s => s.DblClick());
        }

        protected override bool IsInputKey(Keys keyData)
        {
            Keys key = keyData & Keys.KeyCode;
            return key == Keys.Up || key == Keys.Down || key == Keys.Left || key == Keys.Right || base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            short code = (short)e.KeyCode, shift = Shift();
            Raise(s => s.KeyDown(ref code, ref shift));
            switch ((Keys)code)
            {
                case Keys.Up: MoveTo(Math.Max(HeadingRowCount, row - 1), col); break;
                case Keys.Down: MoveTo(Math.Min(RowCount - 1, row + 1), col); break;
                case Keys.Left: MoveTo(row, Math.Max(HeadingColCount, col - 1)); break;
                case Keys.Right: MoveTo(row, Math.Min(ColCount - 1, col + 1)); break;
                case Keys.PageDown: MoveTo(Math.Min(RowCount - 1, row + Math.Max(1, VisibleRows)), col); break;
                case Keys.PageUp: MoveTo(Math.Max(HeadingRowCount, row - Math.Max(1, VisibleRows)), col); break;
                default: return;
            }
            Select(row, col, false);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            short ascii = (short)e.KeyChar;
            Raise(s => s.KeyPress(ref ascii));
            e.KeyChar = (char)ascii;
        }

        protected override void OnKeyUp(KeyEventArgs e)
        {
            base.OnKeyUp(e);
            short code = (short)e.KeyCode, shift = Shift();
            Raise(s => s.KeyUp(ref code, ref shift));
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            ScrollTo(topRow - e.Delta / 40, leftCol);
        }

        /// <summary>Makes a cell current: BeforeRowColChange may cancel, RowColChange follows.</summary>
        private void MoveTo(int p, int c)
        {
            if (p == row && c == col)
                return;
            bool cancel = false;
            Raise(s => s.BeforeRowColChange(ref cancel));
            if (cancel)
                return;
            RowData last = DataRow(row);
            int lastKey = last == null ? -row : last.key, lastCol = col;
            row = p;
            col = c;
            EnsureVisible(p, c);
            Invalidate();
            Raise(s => s.RowColChange(lastKey, lastCol));
        }

        /// <summary>Selects the cell, its row or its column as SelectionMode says; SelChange may cancel.</summary>
        private void Select(int p, int c, bool add)
        {
            bool cancel = false;
            Raise(s => s.SelChange(ref cancel));
            if (cancel)
                return;
            if (!add || MultiSelect == sgMultiSelect.sgMultiSelectNone)
                selection.ranges.items.Clear();
            if (c < HeadingColCount || SelectionMode == sgSelectionMode.sgRowsHighlight)
                selection.ranges.Add(sgRangeType.sgRangeTypeRowRange, HeadingColCount, p, ColCount - 1, p);
            else if (SelectionMode == sgSelectionMode.sgColsHighlight)
                selection.ranges.Add(sgRangeType.sgColumnRange, c, HeadingRowCount, c, RowCount - 1);
            else
                selection.ranges.Add(sgRangeType.sgCellRange, c, p, c, p);
        }

        /// <summary>A click on a column heading: ColHeadClick, then the click-sort when ColumnClickSort is on.</summary>
        private void HeadingClick(int c)
        {
            Raise(s => s.ColHeadClick(c));
            if (!ColumnClickSort || c < HeadingColCount)
                return;
            bool cancel = false;
            Raise(s => s.BeforeClickSort(c, ref cancel));
            if (cancel)
                return;
            Column column = columns[c];
            sgSortOrder order = column.SortOrder == sgSortOrder.sgSortAscending ? sgSortOrder.sgSortDsc : sgSortOrder.sgSortAscending;
            columns.ForEach(x => x.SortOrder = sgSortOrder.sgSortNone);
            column.SortOrder = order;
            object[] keys = { column.Key, order, column.SortType };
            Sort(-1, -1, ref keys);
            Raise(s => s.AfterClickSort(c));
        }

        private void MoveColumn(int from, int to)
        {
            bool cancel = false;
            Raise(s => s.ColMove(from, to, ref cancel));
            if (cancel)
                return;
            Column column = columns[from];
            columns.RemoveAt(from);
            columns.Insert(to, column);
            Invalidate();
        }

        /// <summary>Adds a group by a column dragged into the group-by box, or removes one dragged out of it.</summary>
        private void ChangeGroups(sgGroupOperation operation, int index)
        {
            sgSortOrder order = sgSortOrder.sgSortAscending;
            sgSortType type = sgSortType.sgSortTypeDefault;
            bool footer = false, cancel = false;
            int newIndex = operation == sgGroupOperation.sgAdd ? groups.Count + 1 : 0;
            Raise(s => s.BeforeGroupChange(operation, index, newIndex, ref order, ref type, ref footer, ref cancel));
            if (cancel)
                return;
            if (operation == sgGroupOperation.sgAdd)
                groups.Add(columns[index].Key, order, type, footer);
            else
                groups.Remove((short)index);
            Raise(s => s.AfterGroupChange(operation, index));
        }

        private void ShowCellTip()
        {
            tipTimer.Stop();
            int p = mouseRow, c = mouseCol;
            if (p < 0 || c < 0 || p >= RowCount || c >= ColCount)
                return;
            RowData data = DataRow(p);
            int key = data == null ? -p : data.key;
            float width = columns[c].Width, height = new GridRow(this, p).Height;
            string text = CellText(p, c);
            object picture = null;
            SGStyle tipStyle = styles["Tip"];
            Raise(s => s.FetchCellTip(key, c, sgCellKind.sgCellStandard, ref width, ref height, ref text, ref picture, tipStyle));
            if (!string.IsNullOrEmpty(text))
                tip.Show(text, this, (int)ColumnLeft(c), (int)(RowTop(p) + height));
        }

        // Methods of the control.
        public SGCell get_CellAt(int RowPosition, int ColPosition) { return new Cell(this, RowPosition, ColPosition); }

        public SGCell get_Cell(int RowKey, string ColKey, sgCellKind CellKind = sgCellKind.sgCellStandard)
        {
            return new Cell(this, ((GridRow)Rows[RowKey]).Position, ((Column)Columns[ColKey]).ColIndex);
        }

        public object get_ValueEx(int RowKey, int ColIndex) { return get_Cell(RowKey, columns[ColIndex].Key).Value; }
        public void set_ValueEx(int RowKey, int ColIndex, object Res) { new Cell(this, ((GridRow)Rows[RowKey]).Position, ColIndex).Value = Res; }
        /// <summary>
        /// Always null in this stub, for every row key and column key, where the SGGrid control
        /// returns the cell drawn as a picture.
        /// </summary>
        public stdole.IPictureDisp get_CellAsPicture(int RowKey, string ColKey) { return null; }
        public bool get_IsRowVisible(int Row) { float y = RowTop(Row); return y >= 0 && y < DataArea.Bottom; }
        public bool get_IsColVisible(int Col) { float x = ColumnLeft(Col); return x >= 0 && x < DataArea.Right; }
        public SGStyle GetEffectiveCellStyle(int RowKey, int ColIndex) { return get_Cell(RowKey, columns[ColIndex].Key).Style; }
        public SGRange CreateRange(sgRangeType Type, int Left, int Top, int Right, int Bottom) { return new Range(this, Type, Left, Top, Right, Bottom); }

        public object RowBookmark(int RowPosition) { return new GridRow(this, RowPosition).Key; }
        public object KeyBookmark(int RowKey) { return RowKey; }
        public void MoveFirst() { MoveTo(HeadingRowCount, col); }
        public void MoveLast() { MoveTo(RowCount - 1, col); }
        public void MoveNext() { MoveTo(Math.Min(RowCount - 1, row + 1), col); }
        public void MovePrevious() { MoveTo(Math.Max(HeadingRowCount, row - 1), col); }
        public void MoveToRowKey(int RowKey) { MoveTo(((GridRow)Rows[RowKey]).Position, col); }
        public void MoveRelative(int Rows, object Bookmark) { MoveTo(((GridRow)this.Rows[Bookmark]).Position + Rows, col); }
        public void EnsureCellVisible(int RowKey, string ColKey) { EnsureVisible(((GridRow)Rows[RowKey]).Position, ((Column)Columns[ColKey]).ColIndex); }
        public void Scroll(int RowCount, int ColCount) { ScrollTo(topRow + RowCount, leftCol + ColCount); }

        /// <summary>
        /// The four Redraw methods ignore the section, row, column or cell they are given and
        /// invalidate the whole control, where the SGGrid control repaints just the part named.
        /// </summary>
        public void Redraw(sgGridRedrawCode GridSection = sgGridRedrawCode.sgRedrawAll) { Invalidate(); }
        public void RedrawRow(int RowPosition) { Invalidate(); }
        public void RedrawCol(int ColPosition) { Invalidate(); }
        public void RedrawCell(int RowPosition, int ColPosition) { Invalidate(); }
        void IsgGrid.Update() { Update(); }
        public void RefetchRow(int RowKey) { Invalidate(); }
        /// <summary>
        /// ReBind only raises DataSourceChanged again and reloads no rows, where the SGGrid control
        /// reads its rows from the data source anew.
        /// </summary>
        public void ReBind() { Raise(s => s.DataSourceChanged()); }
        /// <summary>
        /// LoadAllRecords and CancelEdit are empty in this stub, which fetches no records and has
        /// no edit in progress; the SGGrid control loads the records still pending and drops the
        /// cell edit under way.
        /// </summary>
        public void LoadAllRecords() { }
        public void CancelEdit() { }
        /// <summary>
        /// AboutBox shows a plain message box here rather than the control's own About dialog.
        /// </summary>
        public void AboutBox() { MessageBox.Show(this, "Grid stand-in", "About"); }
        /// <summary>
        /// OLEDrag and the icon setters do nothing in this stub: no OLE drag starts and the icons
        /// given are not kept, where the SGGrid control starts a drag and shows those icons.
        /// </summary>
        public void OLEDrag() { }
        public void set_OLEDropIcons(int Effect, stdole.IPictureDisp p1) { }
        public void let_GroupExpandIcon(object Res) { }
        public void let_GroupCollapseIcon(object Res) { }

        /// <summary>Deletes the selected data rows.</summary>
        public void Delete()
        {
            bool cancel = false;
            Raise(s => s.BeforeDelete(ref cancel));
            if (cancel)
                return;
            List<RowData> selected = Enumerable.Range(HeadingRowCount, rows.Count).Where(p => selection.ranges.items.Exists(r => r.TopRow <= p && p <= r.BottomRow)).Select(DataRow).ToList();
            rows.RemoveAll(selected.Contains);
            selection.ranges.items.Clear();
            Invalidate();
            Raise(s => s.AfterDelete());
        }

        public void PostMessage(int MessageID, object Data1, object Data2)
        {
            BeginInvoke(new MethodInvoker(() => Raise(s => s.PostMessageEvent(MessageID, Data1, Data2))));
        }

        /// <summary>Groups are kept; the rows are put in the order of the grouping columns.</summary>
        public void RefreshGroups(sgExpand Expand = sgExpand.sgExpandGroups)
        {
            object[] keys = groups.items.SelectMany(g => new object[] { g.GroupingColumn, g.sortOrder, g.sortType }).ToArray();
            if (keys.Length > 0)
                Sort(-1, -1, ref keys);
            Invalidate();
        }

        /// <summary>
        /// Empty in this stub, which has no group rows to open or close; the SGGrid control expands
        /// and collapses grouped rows here.
        /// </summary>
        public void ExpandAll(short Levels = -1) { }
        public void ExpandRow(int RowKey, short Levels = -1) { }
        public void CollapseAll() { }
        public void CollapseRow(int RowKey) { }

        /// <summary>Sorts the data rows from RowPosStart to RowPosEnd (-1: all) by column key, sort order, sort type triples.</summary>
        public void Sort(int RowPosStart, int RowPosEnd, ref object[] parameters)
        {
            int first = RowPosStart < 0 ? 0 : RowPosStart - HeadingRowCount, last = RowPosEnd < 0 ? rows.Count - 1 : RowPosEnd - HeadingRowCount;
            if (last <= first)
                return;
            List<RowData> part = rows.GetRange(first, last - first + 1);
            IOrderedEnumerable<RowData> sorted = null;
            for (int i = 0; i + 1 < parameters.Length; i += 3)
            {
                Column column = (Column)Columns[parameters[i]];
                bool descending = Convert.ToInt32(parameters[i + 1]) == (int)sgSortOrder.sgSortDsc;
                Func<RowData, object> key = r => { CellData cell = r.Cell(column, false); return cell == null ? null : cell.value; };
                Comparer<object> compare = Comparer<object>.Create(GridCondition.Compare);
                sorted = sorted == null
                    ? (descending ? part.OrderByDescending(key, compare) : part.OrderBy(key, compare))
                    : (descending ? sorted.ThenByDescending(key, compare) : sorted.ThenBy(key, compare));
            }
            if (sorted == null)
                return;
            List<RowData> result = sorted.ToList();
            rows.RemoveRange(first, result.Count);
            rows.InsertRange(first, result);
            Invalidate();
        }

        public void AutoSizeColumns(int FirstColPos, int LastColPos)
        {
            for (int c = Math.Max(0, FirstColPos); c <= LastColPos && c < ColCount; c++)
                columns[c].Width = Enumerable.Range(0, RowCount).Max(p => TextRenderer.MeasureText(CellText(p, c), Font).Width) + 2 * CellPadding + 4;
        }

        public void AutoSizeRows(int FirstRowPos, int LastRowPos)
        {
            for (int p = Math.Max(0, FirstRowPos); p <= LastRowPos && p < RowCount; p++)
            {
                int pos = p;
                new GridRow(this, p).Height = Math.Max(DefaultRowHeight, columns.Select((c, i) => TextRenderer.MeasureText(CellText(pos, i), Font, new Size((int)c.Width, 0), TextFormatFlags.WordBreak).Height + 4).DefaultIfEmpty(0).Max());
            }
        }

        public sgGridHitTest HitTest(float X, float Y)
        {
            int p, c;
            if (!HitCell(X, Y, out p, out c))
                return sgGridHitTest.sgHitNothing;
            return p < HeadingRowCount ? sgGridHitTest.sgHitColHeading : c < HeadingColCount ? sgGridHitTest.sgHitRowHeading : sgGridHitTest.sgHitCell;
        }

        public sgGridHitTest HitTestEx(float X, float Y, ref int RowKey, ref string ColKey, ref sgCellKind CellKind)
        {
            int p, c;
            sgGridHitTest hit = HitTest(X, Y);
            if (HitCell(X, Y, out p, out c))
            {
                RowKey = new GridRow(this, p).Key;
                ColKey = columns[c].Key;
                CellKind = sgCellKind.sgCellStandard;
            }
            return hit;
        }

        public sgGridHitTest HitTestObject(float X, float Y, ref object TopMostObject)
        {
            int p, c;
            sgGridHitTest hit = HitTest(X, Y);
            if (HitCell(X, Y, out p, out c))
                TopMostObject = p < HeadingRowCount ? (object)columns[c] : new Cell(this, p, c);
            return hit;
        }

        /// <summary>Fills the data rows from a two-dimensional array; RowDim and ColDim name its row and column dimensions.</summary>
        public void LoadArray(object Array, int RowDim = 1, int ColDim = 0, int PageDim = -1, int CurrPage = 0)
        {
            System.Array a = (System.Array)Array;
            int rowCount = a.GetLength(RowDim), colCount = a.GetLength(ColDim);
            rows.Clear();
            DataRowCount = rowCount;
            int[] index = new int[a.Rank];
            for (int i = 0; i < rowCount; i++)
                for (int j = 0; j < colCount; j++)
                {
                    index[RowDim] = a.GetLowerBound(RowDim) + i;
                    index[ColDim] = a.GetLowerBound(ColDim) + j;
                    while (columns.Count <= HeadingColCount + j)
                        columns.Add(new Column(this, ""));
                    rows[i].Cell(columns[HeadingColCount + j], true).value = a.GetValue(index);
                }
            Invalidate();
        }

        // Import and export: comma (or CellSeparator) delimited text, an Excel XML spreadsheet, an HTML table.
        internal static string[] SplitRows(string data, string rowSeparator)
        {
            return rowSeparator == ""
                ? data.Replace("\r\n", "\n").Split('\n').Where(l => l.Length > 0).ToArray()
                : data.Split(new[] { rowSeparator }, StringSplitOptions.RemoveEmptyEntries);
        }

        /// <summary>
        /// DataFormat is ignored on import: the text is always split into rows and cells by the
        /// separators, whereas the SGGrid control reads the data in the format named.
        /// </summary>
        public void ImportData(string FilePath, sgDataFormat DataFormat, string CellSeparator = ",", string RowSeparator = "")
        {
            ImportDataString(File.ReadAllText(FilePath), DataFormat, CellSeparator, RowSeparator);
        }

        public void ImportDataString(string Data, sgDataFormat DataFormat, string CellSeparator = ",", string RowSeparator = "")
        {
            foreach (string line in SplitRows(Data, RowSeparator))
            {
                RowData data = NewRow();
                rows.Add(data);
                SetRowData(data, line, CellSeparator);
            }
        }

        public void ExportData(string FilePath, sgDataFormat DataFormat, sgExportFlag Flags = sgExportFlag.sgExportDefault, string CellSeparator = ",", string RowSeparator = "")
        {
            File.WriteAllText(FilePath, ExportDataString(DataFormat, Flags, CellSeparator, RowSeparator));
        }

        private List<int> ExportColumns()
        {
            return Enumerable.Range(HeadingColCount, Math.Max(0, ColCount - HeadingColCount)).Where(c => !columns[c].Hidden).ToList();
        }

        public string ExportDataString(sgDataFormat DataFormat, sgExportFlag Flags = sgExportFlag.sgExportDefault, string CellSeparator = ",", string RowSeparator = "")
        {
            List<int> cols = ExportColumns();
            IEnumerable<int> positions = Enumerable.Range(0, RowCount).Where(p => p < HeadingRowCount || rows[p - HeadingRowCount].visible);
            if (DataFormat == sgDataFormat.sgExportExcelXXSpreadsheet)
            {
                XNamespace ss = "urn:schemas-microsoft-com:office:spreadsheet";
                return new XDocument(new XProcessingInstruction("mso-application", "progid=\"Excel.Sheet\""),
                    new XElement(ss + "Workbook", new XAttribute(XNamespace.Xmlns + "ss", ss),
                        new XElement(ss + "Worksheet", new XAttribute(ss + "Name", "Sheet1"),
                            new XElement(ss + "Table",
                                (Flags & sgExportFlag.sgENSURECOLWIDTHS) != 0 ? cols.Select(c => new XElement(ss + "Column", new XAttribute(ss + "Width", columns[c].Width))) : null,
                                positions.Select(p => new XElement(ss + "Row", cols.Select(c =>
                                {
                                    object v = CellValue(p, c);
                                    double number;
                                    bool numeric = p >= HeadingRowCount && !(v is string) && v != null && double.TryParse(Convert.ToString(v, CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, out number);
                                    return new XElement(ss + "Cell", new XElement(ss + "Data", new XAttribute(ss + "Type", numeric ? "Number" : "String"),
                                        numeric ? Convert.ToString(v, CultureInfo.InvariantCulture) : CellText(p, c)));
                                }))))))).ToString();
            }
            string rowSeparator = RowSeparator == "" ? Environment.NewLine : RowSeparator;
            return string.Join(rowSeparator, positions.Select(p => string.Join(CellSeparator, cols.Select(c => CellText(p, c))))) + rowSeparator;
        }

        public void ExportHTML(string FilePath, int FirstRowPos = -1, int RowCount = -1, sgExportFlag Flags = sgExportFlag.sgExportDefault, string HTMLTemplate = "")
        {
            File.WriteAllText(FilePath, ExportHTMLString(FirstRowPos, RowCount, Flags, HTMLTemplate));
        }

        public string ExportHTMLString(int FirstRowPos = -1, int RowCount = -1, sgExportFlag Flags = sgExportFlag.sgExportDefault, string HTMLTemplate = "")
        {
            List<int> cols = ExportColumns();
            int first = FirstRowPos < 0 ? HeadingRowCount : FirstRowPos, last = RowCount < 0 ? this.RowCount - 1 : first + RowCount - 1;
            XElement table = new XElement("table", new XAttribute("border", 1),
                Enumerable.Range(0, HeadingRowCount).Select(p => new XElement("tr", cols.Select(c => new XElement("th", CellText(p, c))))),
                Enumerable.Range(first, Math.Max(0, Math.Min(last, this.RowCount - 1) - first + 1)).Select(p => new XElement("tr", cols.Select(c => new XElement("td", CellText(p, c))))));
            string html = table.ToString();
            return string.IsNullOrEmpty(HTMLTemplate) ? "<html><body>" + html + "</body></html>" : HTMLTemplate.Replace("<!--GRID-->", html);
        }

        // Layout: plain XML of the grid's properties, styles, columns, groups, conditions and print settings.
        public string GetLayoutString(sgLayoutFormat Format)
        {
            Func<string, object, XElement> prop = (n, v) => new XElement("Prop", new XAttribute("name", n), new XAttribute("value", Convert.ToString(v, CultureInfo.InvariantCulture)));
            Dictionary<string, object> all = new Dictionary<string, object>(props) { ["HeadingRowCount"] = HeadingRowCount };
            XElement layout = new XElement("Layout",
                all.OrderBy(kv => kv.Key, StringComparer.Ordinal).Select(kv => prop(kv.Key, kv.Value is Enum ? Convert.ToInt32(kv.Value) : kv.Value)),
                styles.Write(),
                new XElement("Columns", columns.Select(c => c.Write())),
                groups.Write(),
                new StyleConditionList(this, null).Write(),
                new XElement("PrintSettings", typeof(GridPrintSettings).GetProperties().Where(pi => pi.CanWrite).Select(pi => prop(pi.Name, pi.GetValue(printSettings)))));
            return new XElement("SharpGridLayout", new XElement("Layouts", layout)).ToString(SaveOptions.DisableFormatting);
        }

        public void LoadLayoutString(string LayoutString, sgLayoutFormat Format)
        {
            XElement layout = XElement.Parse(LayoutString).Element("Layouts").Element("Layout");
            foreach (XElement p in layout.Elements("Prop"))
                SetProp(this, typeof(IsgGrid).GetProperty((string)p.Attribute("name")), (string)p.Attribute("value"));
            if (layout.Element("Styles") != null)
                styles.Read(layout.Element("Styles"));
            if (layout.Element("Columns") != null)
                ReadColumns(layout.Element("Columns"));
            if (layout.Element("Groups") != null)
                groups.Read(layout.Element("Groups"));
            if (layout.Element("CellStyleConditions") != null)
                new StyleConditionList(this, null).Read(layout.Element("CellStyleConditions"));
            if (layout.Element("PrintSettings") != null)
                foreach (XElement p in layout.Element("PrintSettings").Elements("Prop"))
                    SetProp(printSettings, typeof(GridPrintSettings).GetProperty((string)p.Attribute("name")), (string)p.Attribute("value"));
            Invalidate();
        }

        private static void SetProp(object target, PropertyInfo property, string value)
        {
            if (property == null || !property.CanWrite)
                return;
            Type type = property.PropertyType;
            property.SetValue(target, type.IsEnum ? Enum.ToObject(type, int.Parse(value, CultureInfo.InvariantCulture)) : Convert.ChangeType(value, type, CultureInfo.InvariantCulture));
        }

        /// <summary>Columns from XML replace the grid's; cells of columns with a key that stays keep their values.</summary>
        internal void ReadColumns(XElement x)
        {
            List<Column> old = new List<Column>(columns);
            columns.Clear();
            foreach (XElement e in x.Elements("Column"))
            {
                string key = (string)e.Attribute("key");
                Column column = key == "" ? null : old.Find(c => c.Key == key);
                if (column == null)
                    column = new Column(this, key);
                else
                    old.Remove(column);
                column.Read(e);
                columns.Add(column);
            }
            old.ForEach(RemoveCells);
        }

        public void LoadLayoutFromFile(string FilePath, sgLayoutFormat Format)
        {
            LoadLayoutString(File.ReadAllText(FilePath), Format);
        }

        public void LoadLayoutFromURL(string FileURL, sgLayoutFormat Format)
        {
            using (WebClient client = new WebClient())
                LoadLayoutString(client.DownloadString(FileURL), Format);
        }

        /// <summary>Prints the cells' text as a plain table, page by page, with the header and footer texts.</summary>
        internal void Print(GridPrintSettings settings)
        {
            bool cancel = false;
            Raise(s => s.PrintStart(ref cancel));
            if (cancel)
                return;
            int next = 0, page = 0;
            List<int> cols = Enumerable.Range(0, ColCount).Where(c => !columns[c].Hidden).ToList();
            using (PrintDocument document = new PrintDocument())
            {
                document.PrintPage += (s, e) =>
                {
                    int number = ++page;
                    bool stop = false;
                    Raise(x => x.PageStart(number, ref stop));
                    float y = e.MarginBounds.Top;
                    e.Graphics.DrawString(settings.HeaderText, Font, Brushes.Black, e.MarginBounds.Left, y);
                    y += Font.GetHeight(e.Graphics) * 2;
                    for (; next < RowCount && y < e.MarginBounds.Bottom && !stop; next++)
                    {
                        float x = e.MarginBounds.Left;
                        foreach (int c in cols)
                        {
                            e.Graphics.DrawString(CellText(next, c), Font, Brushes.Black, new RectangleF(x, y, columns[c].Width, DefaultRowHeight));
                            x += columns[c].Width;
                        }
                        y += DefaultRowHeight;
                    }
                    e.Graphics.DrawString(settings.FooterText, Font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Bottom);
                    Raise(x => x.PageEnd(number));
                    e.HasMorePages = next < RowCount && !stop;
                };
                document.Print();
            }
            Raise(s => s.PrintEnd());
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                tipTimer.Dispose();
                tip.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
