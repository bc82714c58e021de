// Stand-in for the sub-objects of the MidaVan grid control (columns, rows, cells, styles, groups, selection, conditions, print settings): they keep what is set.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;
using MidaVan;

namespace MidaVanGrid
{
    /// <summary>A cell style; a field left unset falls back to the style below it when the grid paints.</summary>
    public class GridStyle : SGStyle
    {
        internal uint? back, back2, fore;
        internal sgAlignment? alignment;
        internal sgMousePointer? pointer;
        internal string format;
        internal bool? wordWrap;
        internal AxHostStandIn.OleFont font;

        internal GridStyle(string name)
        {
            Name = name;
        }

        public string Name { get; internal set; }
        public uint BackColor { get { return back ?? 0xFFFFFF; } set { back = value; } }
        public uint BackColor2 { get { return back2 ?? BackColor; } set { back2 = value; } }
        public uint ForeColor { get { return fore ?? 0; } set { fore = value; } }
        public sgAlignment TextAlignment { get { return alignment ?? sgAlignment.sgDefault; } set { alignment = value; } }
        public sgMousePointer MousePointer { get { return pointer ?? 0; } set { pointer = value; } }
        public string Format { get { return format ?? ""; } set { format = value; } }
        public bool WordWrap { get { return wordWrap ?? false; } set { wordWrap = value; } }

        public stdole.IFontDisp Font
        {
            get { return font ?? (font = new AxHostStandIn.OleFont(System.Windows.Forms.Control.DefaultFont)); }
            set { let_Font(value); }
        }

        public void let_Font(stdole.IFontDisp Res)
        {
            font = Copy(Res);
        }

        internal static AxHostStandIn.OleFont Copy(stdole.IFontDisp f)
        {
            return f == null ? null : new AxHostStandIn.OleFont(new Font(f.Name, (float)f.Size)) { Bold = f.Bold, Italic = f.Italic, Underline = f.Underline, Strikethrough = f.Strikethrough, Charset = f.Charset };
        }

        /// <summary>The style itself; setting it copies the given style.</summary>
        public object Value { get { return this; } set { CopyFrom(value); } }

        public void Reset()
        {
            back = back2 = fore = null;
            alignment = null;
            pointer = null;
            format = null;
            wordWrap = null;
            font = null;
        }

        public void CopyFrom(object Rhs)
        {
            GridStyle other = (GridStyle)Rhs;
            back = other.back; back2 = other.back2; fore = other.fore;
            alignment = other.alignment; pointer = other.pointer; format = other.format; wordWrap = other.wordWrap;
            font = null;
            if (other.font != null)
                let_Font(other.font);
            if (Name == "")
                Name = other.Name;
        }

        public void SetDefinition(string XMLDefinition)
        {
            Read(XElement.Parse(XMLDefinition));
        }

        public string GetDefinition()
        {
            return Write("Style").ToString(SaveOptions.DisableFormatting);
        }

        internal XElement Write(string element)
        {
            XElement x = new XElement(element, new XAttribute("name", Name));
            Attr(x, "BackColor", back); Attr(x, "BackColor2", back2); Attr(x, "ForeColor", fore);
            Attr(x, "TextAlignment", (int?)alignment); Attr(x, "MousePointer", (int?)pointer); Attr(x, "Format", format); Attr(x, "WordWrap", wordWrap);
            if (font != null)
            {
                Attr(x, "FontName", font.Name); Attr(x, "FontSize", font.Size); Attr(x, "FontBold", font.Bold);
                Attr(x, "FontItalic", font.Italic); Attr(x, "FontUnderline", font.Underline);
            }
            return x;
        }

        internal void Read(XElement x)
        {
            Reset();
            Func<string, string> a = n => (string)x.Attribute(n);
            if (a("BackColor") != null) back = uint.Parse(a("BackColor"), CultureInfo.InvariantCulture);
            if (a("BackColor2") != null) back2 = uint.Parse(a("BackColor2"), CultureInfo.InvariantCulture);
            if (a("ForeColor") != null) fore = uint.Parse(a("ForeColor"), CultureInfo.InvariantCulture);
            if (a("TextAlignment") != null) alignment = (sgAlignment)int.Parse(a("TextAlignment"), CultureInfo.InvariantCulture);
            if (a("MousePointer") != null) pointer = (sgMousePointer)int.Parse(a("MousePointer"), CultureInfo.InvariantCulture);
            format = a("Format");
            if (a("WordWrap") != null) wordWrap = bool.Parse(a("WordWrap"));
            if (a("FontName") != null)
                font = new AxHostStandIn.OleFont(new Font(a("FontName"), float.Parse(a("FontSize"), CultureInfo.InvariantCulture)))
                {
                    Bold = bool.Parse(a("FontBold")), Italic = bool.Parse(a("FontItalic")), Underline = bool.Parse(a("FontUnderline"))
                };
        }

        private static void Attr(XElement x, string name, object value)
        {
            if (value != null)
                x.Add(new XAttribute(name, Convert.ToString(value, CultureInfo.InvariantCulture)));
        }

        internal Font ToFont(Font fallback)
        {
            return font == null ? fallback : font.ToFont();
        }
    }

    public class StyleList : SGStyles
    {
        internal readonly List<GridStyle> items = new List<GridStyle>();

        internal StyleList()
        {
            foreach (string name in new[] { "Normal", "Heading", "Frozen", "Selection", "Tip", "Group" })
                items.Add(new GridStyle(name));
            this["Heading"].BackColor = (uint)ColorTranslator.ToOle(SystemColors.Control);
            this["Frozen"].BackColor = (uint)ColorTranslator.ToOle(SystemColors.Control);
            this["Group"].BackColor = (uint)ColorTranslator.ToOle(SystemColors.ControlLight);
            this["Selection"].BackColor = (uint)ColorTranslator.ToOle(SystemColors.Highlight);
            this["Selection"].ForeColor = (uint)ColorTranslator.ToOle(SystemColors.HighlightText);
            this["Tip"].BackColor = (uint)ColorTranslator.ToOle(SystemColors.Info);
        }

        public SGStyle this[object Index]
        {
            get
            {
                string name = Index as string;
                if (name == null)
                    return items[Convert.ToInt32(Index) - 1];
                GridStyle style = items.Find(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));
                if (style == null)
                    throw new ArgumentException("No style named " + name + ".");
                return style;
            }
        }

        public SGStyle Add(string StyleName)
        {
            GridStyle style = new GridStyle(StyleName);
            items.Add(style);
            return style;
        }

        public void Remove(string StyleName) { items.Remove((GridStyle)this[StyleName]); }
        public void RemoveAll() { items.Clear(); }
        public bool Contains(string StyleName) { return items.Exists(s => string.Equals(s.Name, StyleName, StringComparison.OrdinalIgnoreCase)); }
        public void RemoveCustom() { items.RemoveRange(6, Math.Max(0, items.Count - 6)); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }

        public void CopyFrom(SGStyles newStyles)
        {
            SetDefinition(newStyles.GetDefinition());
        }

        public void SetDefinition(string XMLDefinition) { Read(XElement.Parse(XMLDefinition)); }
        public string GetDefinition() { return Write().ToString(SaveOptions.DisableFormatting); }

        internal XElement Write()
        {
            return new XElement("Styles", items.Select(s => s.Write("Style")));
        }

        internal void Read(XElement x)
        {
            foreach (XElement e in x.Elements("Style"))
            {
                string name = (string)e.Attribute("name");
                GridStyle style = Contains(name) ? (GridStyle)this[name] : (GridStyle)Add(name);
                style.Read(e);
            }
        }
    }

    /// <summary>A column; the grid's first HeadingColCount columns hold the row headings.</summary>
    public class Column : SGColumn
    {
        internal readonly Grid grid;
        internal readonly GridStyle style = new GridStyle("");
        internal float? width;

        internal Column(Grid grid, string key)
        {
            this.grid = grid;
            Key = key;
            Caption = key;
            DBField = "";
        }

        public string Key { get; set; }
        public string Caption { get; set; }
        public string DBField { get; set; }
        public float Width { get { return width ?? grid.DefaultColWidth; } set { width = value; grid.Invalidate(); } }
        public SGStyle Style { get { return style; } }
        public sgDataType DataType { get; set; }
        public bool Hidden { get; set; }
        public bool Visible { get { return !Hidden; } }
        public sgSortOrder SortOrder { get; set; }
        public sgSortType SortType { get; set; }
        public bool Frozen { get; set; }
        public sgCellMerge MergeCells { get; set; }
        public int ColIndex { get { return grid.columns.IndexOf(this); } }
        public float Right { get { return grid.ColumnLeft(ColIndex) + Width; } }
        public SGStyleConditions StyleConditions { get { return new StyleConditionList(grid, Key); } }

        public void Redraw() { grid.Invalidate(); }
        public void AutoSize() { grid.AutoSizeColumns(ColIndex, ColIndex); }
        public void SetDefinition(string XMLDefinition) { Read(XElement.Parse(XMLDefinition)); }
        public string GetDefinition() { return Write().ToString(SaveOptions.DisableFormatting); }

        /// <summary>The column as a Column element of Prop children, its own style as the Style child.</summary>
        internal XElement Write()
        {
            XElement style = this.style.Write("Style");
            Func<string, object, XElement> p = (n, v) => new XElement("Prop", new XAttribute("name", n), new XAttribute("value", Convert.ToString(v, CultureInfo.InvariantCulture) ?? ""));
            XElement x = new XElement("Column", new XAttribute("key", Key ?? ""),
                p("DBField", DBField), p("Caption", Caption), p("Width", width), p("Hidden", Hidden), p("DataType", (int)DataType),
                p("SortOrder", (int)SortOrder), p("SortType", (int)SortType), p("MergeCells", (int)MergeCells),
                p("TextAlignment", (int?)this.style.alignment), p("Format", this.style.format), p("Frozen", Frozen ? 1 : 0),
                p("WordWrap", this.style.wordWrap), p("BackColor", this.style.back), p("BackColor2", this.style.back2),
                p("ForeColor", this.style.fore), p("MousePointer", (int?)this.style.pointer),
                p("FontName", this.style.font == null ? null : this.style.font.Name), p("FontSize", this.style.font == null ? (decimal?)null : this.style.font.Size),
                new XElement("Style", new XAttribute("name", this.style.Name)),
                p("FontBold", this.style.font == null ? (bool?)null : this.style.font.Bold),
                p("FontItalic", this.style.font == null ? (bool?)null : this.style.font.Italic),
                p("FontUnderline", this.style.font == null ? (bool?)null : this.style.font.Underline));
            return x;
        }

        internal void Read(XElement x)
        {
            Key = (string)x.Attribute("key");
            Dictionary<string, string> v = x.Elements("Prop").ToDictionary(e => (string)e.Attribute("name"), e => (string)e.Attribute("value"));
            Func<string, int> i = n => int.Parse(v[n], CultureInfo.InvariantCulture);
            Func<string, bool> has = n => v.ContainsKey(n) && v[n] != "";
            DBField = v["DBField"];
            Caption = v["Caption"];
            width = has("Width") ? float.Parse(v["Width"], CultureInfo.InvariantCulture) : (float?)null;
            Hidden = bool.Parse(v["Hidden"]);
            DataType = (sgDataType)i("DataType");
            SortOrder = (sgSortOrder)i("SortOrder");
            SortType = (sgSortType)i("SortType");
            MergeCells = (sgCellMerge)i("MergeCells");
            Frozen = i("Frozen") == 1;
            style.Reset();
            string baseStyle = (string)x.Element("Style").Attribute("name");
            if (baseStyle != "" && grid.styles.Contains(baseStyle))
                style.CopyFrom(grid.styles[baseStyle]);
            style.Name = baseStyle;
            if (has("TextAlignment")) style.alignment = (sgAlignment)i("TextAlignment");
            if (has("Format")) style.format = v["Format"];
            if (has("WordWrap")) style.wordWrap = bool.Parse(v["WordWrap"]);
            if (has("BackColor")) style.back = uint.Parse(v["BackColor"], CultureInfo.InvariantCulture);
            if (has("BackColor2")) style.back2 = uint.Parse(v["BackColor2"], CultureInfo.InvariantCulture);
            if (has("ForeColor")) style.fore = uint.Parse(v["ForeColor"], CultureInfo.InvariantCulture);
            if (has("MousePointer")) style.pointer = (sgMousePointer)i("MousePointer");
            if (has("FontName"))
                style.font = new AxHostStandIn.OleFont(new Font(v["FontName"], float.Parse(v["FontSize"], CultureInfo.InvariantCulture)))
                {
                    Bold = bool.Parse(v["FontBold"]), Italic = bool.Parse(v["FontItalic"]), Underline = bool.Parse(v["FontUnderline"])
                };
        }
    }

    public class ColumnList : SGColumns
    {
        private readonly Grid grid;

        internal ColumnList(Grid grid)
        {
            this.grid = grid;
        }

        /// <summary>A column by key, or by position when the index is a number.</summary>
        public SGColumn this[object Index]
        {
            get
            {
                string key = Index as string;
                if (key == null)
                    return grid.columns[Convert.ToInt32(Index)];
                Column column = grid.columns.Find(c => string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase));
                if (column == null)
                    throw new ArgumentException("No column with key " + key + ".");
                return column;
            }
        }

        public int Count { get { return grid.columns.Count; } }
        public SGColumn Last { get { return grid.columns[grid.columns.Count - 1]; } }
        public SGColumn At(int Position) { return grid.columns[Position]; }
        public SGColumn Add(string ColumnKey = "") { return InsertAt(grid.columns.Count, ColumnKey); }

        public SGColumn InsertAt(int Position, string ColumnKey = "")
        {
            Column column = new Column(grid, ColumnKey);
            grid.columns.Insert(Position, column);
            grid.Invalidate();
            return column;
        }

        public void Remove(object Index) { RemoveAt(((Column)this[Index]).ColIndex); }

        public void RemoveAt(int Position)
        {
            grid.RemoveCells(grid.columns[Position]);
            grid.columns.RemoveAt(Position);
            grid.Invalidate();
        }

        /// <summary>Removes the data columns; the heading columns stay.</summary>
        public void RemoveAll(bool RemoveHeading = true)
        {
            while (grid.columns.Count > grid.HeadingColCount)
                RemoveAt(grid.columns.Count - 1);
        }

        public IEnumerator GetEnumerator() { return grid.columns.GetEnumerator(); }

        public void SetDefinition(string XMLDefinition) { grid.ReadColumns(XElement.Parse(XMLDefinition)); }
        public string GetDefinition() { return new XElement("Columns", grid.columns.Select(c => c.Write())).ToString(SaveOptions.DisableFormatting); }
    }

    internal class CellData
    {
        internal object value;
        internal object tag;
        internal GridStyle style;
    }

    /// <summary>A data row; heading rows are the grid's first HeadingRowCount positions and have no RowData.</summary>
    internal class RowData
    {
        internal int key;
        internal float? height;
        internal object tag;
        internal bool visible = true;
        internal readonly Dictionary<Column, CellData> cells = new Dictionary<Column, CellData>();

        internal CellData Cell(Column column, bool create)
        {
            CellData cell;
            if (!cells.TryGetValue(column, out cell) && create)
                cells[column] = cell = new CellData();
            return cell;
        }
    }

    public class GridRow : SGRow
    {
        private readonly Grid grid;
        private readonly int position;
        internal readonly RowData data;

        internal GridRow(Grid grid, int position)
        {
            this.grid = grid;
            this.position = position;
            if (position >= grid.HeadingRowCount)
                data = grid.rows[position - grid.HeadingRowCount];
        }

        public sgRowType Type { get { return data == null ? sgRowType.sgHeadingRow : sgRowType.sgRowData; } }
        public int Key { get { return data == null ? -position : data.key; } }
        public int Position { get { return data == null ? position : grid.HeadingRowCount + grid.rows.IndexOf(data); } }
        public SGCells Cells { get { return new CellList(grid, Position); } }

        public float Height
        {
            get { return data == null ? grid.headingHeight ?? grid.DefaultRowHeight : data.height ?? grid.DefaultRowHeight; }
            set { if (data == null) grid.headingHeight = value; else data.height = value; grid.Invalidate(); }
        }

        public object Tag { get { return data == null ? null : data.tag; } set { if (data != null) data.tag = value; } }
        public bool Visible { get { return data == null || data.visible; } set { if (data != null) data.visible = value; grid.Invalidate(); } }

        public void SetData(sgDataFormat Format, string RowData, string CellSeparator = ",")
        {
            grid.SetRowData(data, RowData, CellSeparator);
        }

        public string GetData(sgDataFormat Format, sgExportFlag Flags = 0, string CellSeparator = ",")
        {
            return string.Join(CellSeparator, grid.columns.Skip(grid.HeadingColCount).Select(c => grid.CellText(Position, c.ColIndex)));
        }

        public void Redraw() { grid.Invalidate(); }
        public void Expand(short Levels = -1) { }
        public void Collapse() { }
        public void AutoSize() { grid.AutoSizeRows(Position, Position); }
    }

    public class RowList : SGRows
    {
        private readonly Grid grid;

        internal RowList(Grid grid)
        {
            this.grid = grid;
        }

        public int Count { get { return grid.RowCount; } }

        /// <summary>A row by its key.</summary>
        public SGRow this[object Index]
        {
            get
            {
                int key = Convert.ToInt32(Index);
                if (key <= 0)
                    return new GridRow(grid, -key);
                int index = grid.rows.FindIndex(r => r.key == key);
                if (index < 0)
                    throw new ArgumentException("No row with key " + key + ".");
                return new GridRow(grid, grid.HeadingRowCount + index);
            }
        }

        public SGRow At(int Position) { return new GridRow(grid, Position); }
        public void Add(sgDataFormat Format, string RowData, string CellSeparator = ",") { InsertAt(grid.RowCount, Format, RowData, CellSeparator); }

        public void InsertAt(int RowPos, sgDataFormat Format, string RowData, string CellSeparator = ",")
        {
            RowData row = grid.NewRow();
            grid.rows.Insert(RowPos - grid.HeadingRowCount, row);
            grid.SetRowData(row, RowData, CellSeparator);
        }

        public void Remove(int RowKey) { grid.rows.RemoveAll(r => r.key == RowKey); grid.Invalidate(); }
        public void RemoveAt(int Position) { grid.rows.RemoveAt(Position - grid.HeadingRowCount); grid.Invalidate(); }

        /// <summary>Removes the data rows; the heading rows stay.</summary>
        public void RemoveAll(bool RemoveHeading = true)
        {
            grid.rows.Clear();
            grid.Invalidate();
        }

        public SGRow Find(string ColKey, sgOperator Op, object Val1, object Val2, int StartRowPos = 0, int Direction = 1, sgSearchFlag SearchFlags = 0)
        {
            int col = ((Column)grid.Columns[ColKey]).ColIndex;
            for (int p = Math.Max(StartRowPos, grid.HeadingRowCount); p >= grid.HeadingRowCount && p < grid.RowCount; p += Direction)
                if (GridCondition.Test(Op, grid.CellValue(p, col), Val1, Val2))
                    return At(p);
            return null;
        }

        public SGRow FindTag(sgOperator Op, object Val1, object Val2, int StartRowPos = 0, int Direction = 1)
        {
            for (int p = Math.Max(StartRowPos, grid.HeadingRowCount); p >= grid.HeadingRowCount && p < grid.RowCount; p += Direction)
                if (GridCondition.Test(Op, At(p).Tag, Val1, Val2))
                    return At(p);
            return null;
        }

        public IEnumerator GetEnumerator()
        {
            for (int p = 0; p < grid.RowCount; p++)
                yield return At(p);
        }
    }

    public class Cell : SGCell
    {
        private readonly Grid grid;
        private readonly int row, col;

        internal Cell(Grid grid, int row, int col)
        {
            this.grid = grid;
            this.row = row;
            this.col = col;
        }

        private CellData Data(bool create)
        {
            RowData data = grid.DataRow(row);
            return data == null ? null : data.Cell(grid.columns[col], create);
        }

        /// <summary>A heading cell holds its column's caption; a data cell its value.</summary>
        public object Value
        {
            get { return row < grid.HeadingRowCount ? grid.columns[col].Caption : grid.CellValue(row, col); }
            set
            {
                if (row < grid.HeadingRowCount) grid.columns[col].Caption = Convert.ToString(value, CultureInfo.CurrentCulture);
                else Data(true).value = value;
                grid.Invalidate();
            }
        }

        public string Text { get { return grid.CellText(row, col); } set { Value = value; } }
        public object Tag { get { CellData d = Data(false); return d == null ? null : d.tag; } set { Data(true).tag = value; } }

        public SGStyle Style
        {
            get
            {
                if (row < grid.HeadingRowCount)
                    return grid.styles["Heading"];
                CellData d = Data(true);
                return d.style ?? (d.style = new GridStyle(""));
            }
        }

        public float Top { get { return grid.RowTop(row); } }
        public float Height { get { return new GridRow(grid, row).Height; } }
        public float Width { get { return grid.columns[col].Width; } }
        public void EnsureVisible() { grid.EnsureVisible(row, col); }
        public void Redraw() { grid.Invalidate(); }
    }

    public class CellList : SGCells
    {
        private readonly Grid grid;
        private readonly int row;

        internal CellList(Grid grid, int row)
        {
            this.grid = grid;
            this.row = row;
        }

        public SGCell this[object Index] { get { return new Cell(grid, row, ((Column)grid.Columns[Index]).ColIndex); } }

        public IEnumerator GetEnumerator()
        {
            for (int c = 0; c < grid.ColCount; c++)
                yield return new Cell(grid, row, c);
        }
    }

    public class Calculation : SGCalculation
    {
        public sgCalculationType Type { get; internal set; }
        public string ValueColKey { get; internal set; }
    }

    public class CalculationList : SGCalculations
    {
        internal readonly List<Calculation> items = new List<Calculation>();

        public SGCalculation this[object Index] { get { return items[Convert.ToInt32(Index) - 1]; } }
        public int Count { get { return items.Count; } }

        public SGCalculation Add(sgCalculationType Type, string CalcColumnKey, object CondColumnKey, object Op, object Val1, object Val2)
        {
            Calculation calculation = new Calculation { Type = Type, ValueColKey = CalcColumnKey };
            items.Add(calculation);
            return calculation;
        }

        public void Remove(short Index) { items.RemoveAt(Index - 1); }
        public void RemoveAll() { items.Clear(); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class Group : SGGroup
    {
        internal readonly CalculationList calculations = new CalculationList();
        internal sgSortOrder sortOrder;
        internal sgSortType sortType;
        internal bool showFooter;

        public string GroupingColumn { get; internal set; }
        public SGCalculations Calculations { get { return calculations; } }
        public string FooterFormula { get; set; }
        public int FooterTextSource { get; set; }
        public bool FooterVisible { get; set; }
    }

    public class GroupList : SGGroups
    {
        private readonly Grid grid;
        internal readonly List<Group> items = new List<Group>();

        internal GroupList(Grid grid)
        {
            this.grid = grid;
        }

        public SGGroup this[object Index] { get { return items[Convert.ToInt32(Index) - 1]; } }
        public int Count { get { return items.Count; } }

        /// <summary>Groups the rows by a column, given by key or position.</summary>
        public SGGroup Add(object Column, sgSortOrder SortOrder = sgSortOrder.sgSortAscending, sgSortType SortType = sgSortType.sgSortTypeDefault, bool ShowFooter = false, bool DoRefresh = true)
        {
            Group group = new Group { GroupingColumn = ((Column)grid.Columns[Column]).Key, sortOrder = SortOrder, sortType = SortType, showFooter = ShowFooter, FooterFormula = "" };
            items.Add(group);
            if (DoRefresh)
                grid.RefreshGroups();
            return group;
        }

        public void Remove(short Index) { items.RemoveAt(Index - 1); grid.Invalidate(); }
        public void RemoveAll() { items.Clear(); grid.Invalidate(); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
        public void SetDefinition(string XMLDefinition) { Read(XElement.Parse(XMLDefinition)); }
        public string GetDefinition() { return Write().ToString(SaveOptions.DisableFormatting); }

        internal XElement Write()
        {
            return new XElement("Groups", items.Select(g => new XElement("Group",
                new XAttribute("column", g.GroupingColumn), new XAttribute("sortOrder", (int)g.sortOrder), new XAttribute("sortType", (int)g.sortType),
                new XAttribute("showFooter", g.showFooter), new XAttribute("footerFormula", g.FooterFormula ?? ""),
                new XAttribute("footerTextSource", g.FooterTextSource), new XAttribute("footerVisible", g.FooterVisible),
                g.calculations.items.Select(c => new XElement("Calculation", new XAttribute("type", (int)c.Type), new XAttribute("valueColKey", c.ValueColKey ?? ""))))));
        }

        internal void Read(XElement x)
        {
            items.Clear();
            foreach (XElement e in x.Elements("Group"))
            {
                Group g = new Group
                {
                    GroupingColumn = (string)e.Attribute("column"), sortOrder = (sgSortOrder)(int)e.Attribute("sortOrder"),
                    sortType = (sgSortType)(int)e.Attribute("sortType"), showFooter = (bool)e.Attribute("showFooter"),
                    FooterFormula = (string)e.Attribute("footerFormula"), FooterTextSource = (int)e.Attribute("footerTextSource"),
                    FooterVisible = (bool)e.Attribute("footerVisible")
                };
                foreach (XElement c in e.Elements("Calculation"))
                    g.calculations.items.Add(new Calculation { Type = (sgCalculationType)(int)c.Attribute("type"), ValueColKey = (string)c.Attribute("valueColKey") });
                items.Add(g);
            }
        }
    }

    /// <summary>A rectangle of cells by position: columns Left to Right, rows Top to Bottom.</summary>
    public class Range : SGRange
    {
        private readonly Grid grid;
        internal readonly sgRangeType type;

        internal Range(Grid grid, sgRangeType type, int left, int top, int right, int bottom)
        {
            this.grid = grid;
            this.type = type;
            LeftCol = left; TopRow = top; RightCol = right; BottomRow = bottom;
        }

        public int LeftCol { get; private set; }
        public int RightCol { get; private set; }
        public int TopRow { get; private set; }
        public int BottomRow { get; private set; }
        public bool InPrintableFormat { get; set; }

        internal bool Contains(int row, int col)
        {
            return row >= TopRow && row <= BottomRow && col >= LeftCol && col <= RightCol;
        }

        public void Redraw() { grid.Invalidate(); }

        public void ApplyStyle(object Style)
        {
            GridStyle source = Style as GridStyle ?? (GridStyle)grid.styles[Style];
            for (int r = Math.Max(TopRow, grid.HeadingRowCount); r <= BottomRow && r < grid.RowCount; r++)
                for (int c = LeftCol; c <= RightCol && c < grid.ColCount; c++)
                    ((GridStyle)new Cell(grid, r, c).Style).CopyFrom(source);
            grid.Invalidate();
        }

        public void SetData(string Data, sgDataFormat Format, string CellSeparator = ",", string RowSeparator = "")
        {
            string[] lines = Grid.SplitRows(Data, RowSeparator);
            for (int i = 0; i < lines.Length && TopRow + i <= BottomRow; i++)
            {
                string[] fields = lines[i].Split(new[] { CellSeparator }, StringSplitOptions.None);
                for (int j = 0; j < fields.Length && LeftCol + j <= RightCol; j++)
                    new Cell(grid, TopRow + i, LeftCol + j).Value = fields[j];
            }
        }

        public string GetData(sgDataFormat Format, sgExportFlag Flags = 0, string CellSeparator = ",", string RowSeparator = "")
        {
            string rowSeparator = RowSeparator == "" ? Environment.NewLine : RowSeparator;
            return string.Join(rowSeparator, Enumerable.Range(TopRow, Math.Max(0, Math.Min(BottomRow, grid.RowCount - 1) - TopRow + 1))
                .Select(r => string.Join(CellSeparator, Enumerable.Range(LeftCol, Math.Max(0, Math.Min(RightCol, grid.ColCount - 1) - LeftCol + 1)).Select(c => grid.CellText(r, c)))));
        }
    }

    public class RangeList : SGRanges
    {
        private readonly Grid grid;
        internal readonly List<Range> items = new List<Range>();

        internal RangeList(Grid grid)
        {
            this.grid = grid;
        }

        public SGRange this[object Index] { get { return items[Convert.ToInt32(Index) - 1]; } }
        public int Count { get { return items.Count; } }

        public SGRange Add(sgRangeType Type, int Left, int Top, int Right, int Bottom)
        {
            Range range = new Range(grid, Type, Left, Top, Right, Bottom);
            items.Add(range);
            grid.Invalidate();
            return range;
        }

        public void Remove(object Index) { items.RemoveAt(Convert.ToInt32(Index) - 1); grid.Invalidate(); }
        public void RemoveAll() { items.Clear(); grid.Invalidate(); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class GridSelection : SGSelection
    {
        private readonly Grid grid;
        internal readonly RangeList ranges;

        internal GridSelection(Grid grid)
        {
            this.grid = grid;
            ranges = new RangeList(grid);
        }

        public SGRanges Ranges { get { return ranges; } }
        public void Clear() { ranges.RemoveAll(); }
        public void SelectAll() { ranges.RemoveAll(); ranges.Add(sgRangeType.sgCellRange, 0, grid.HeadingRowCount, grid.ColCount - 1, grid.RowCount - 1); }
        public bool IsEmpty() { return ranges.items.Count == 0; }
        public bool IsRowSelected(int RowPosition) { return ranges.items.Exists(r => r.TopRow <= RowPosition && RowPosition <= r.BottomRow && r.LeftCol <= grid.HeadingColCount && r.RightCol >= grid.ColCount - 1); }
        public bool IsColSelected(int ColPosition) { return ranges.items.Exists(r => r.LeftCol <= ColPosition && ColPosition <= r.RightCol && r.TopRow <= grid.HeadingRowCount && r.BottomRow >= grid.RowCount - 1); }
        public bool IsCellSelected(int RowPosition, int ColPosition) { return ranges.items.Exists(r => r.Contains(RowPosition, ColPosition)); }
    }

    /// <summary>A condition on a value; Between takes both values.</summary>
    public class GridCondition : SGCondition
    {
        public sgOperator Operator { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }

        public void Set(sgOperator Op, object Val1, object Val2, bool CaseSensitive = true)
        {
            Operator = Op; Value1 = Val1; Value2 = Val2;
        }

        public void SetDefinition(string XMLDefinition)
        {
            XElement x = XElement.Parse(XMLDefinition);
            Set((sgOperator)(int)x.Attribute("op"), (string)x.Attribute("value1"), (string)x.Attribute("value2"));
        }

        public string GetDefinition()
        {
            return new XElement("Condition", new XAttribute("op", (int)Operator), new XAttribute("value1", Value1 ?? ""), new XAttribute("value2", Value2 ?? "")).ToString(SaveOptions.DisableFormatting);
        }

        internal static bool Test(sgOperator op, object value, object val1, object val2)
        {
            int c1 = Compare(value, val1);
            return op == sgOperator.cdBetween ? c1 >= 0 && Compare(value, val2) <= 0 : c1 == 0;
        }

        internal static int Compare(object a, object b)
        {
            double x, y;
            if (double.TryParse(Convert.ToString(a, CultureInfo.CurrentCulture), out x) && double.TryParse(Convert.ToString(b, CultureInfo.CurrentCulture), out y))
                return x.CompareTo(y);
            return string.Compare(Convert.ToString(a, CultureInfo.CurrentCulture), Convert.ToString(b, CultureInfo.CurrentCulture), StringComparison.CurrentCultureIgnoreCase);
        }
    }

    public class StyleCondition : SGStyleCondition
    {
        internal readonly GridCondition condition = new GridCondition();
        internal sgConditionValueSource valueSource;

        public string StyleName { get; set; }
        public SGCondition Condition { get { return condition; } }
        public string ConditionColKey { get; internal set; }
    }

    /// <summary>The grid's cell style conditions, or those of one column when a column key is given.</summary>
    public class StyleConditionList : SGStyleConditions
    {
        private readonly Grid grid;
        private readonly string colKey;

        internal StyleConditionList(Grid grid, string colKey)
        {
            this.grid = grid;
            this.colKey = colKey;
        }

        private List<StyleCondition> Items { get { return grid.conditions.FindAll(c => colKey == null || c.ConditionColKey == colKey); } }

        public SGStyleCondition this[object Index] { get { return Items[Convert.ToInt32(Index) - 1]; } }
        public int Count { get { return Items.Count; } }

        public SGStyleCondition Add(string StyleName, sgConditionValueSource ValueSource, sgOperator Op, object Val1, object Val2, object ColKey)
        {
            StyleCondition c = new StyleCondition { StyleName = StyleName, valueSource = ValueSource, ConditionColKey = colKey ?? Convert.ToString(ColKey, CultureInfo.InvariantCulture) };
            c.condition.Set(Op, Val1, Val2);
            grid.conditions.Add(c);
            return c;
        }

        public void Remove(int Index) { grid.conditions.Remove(Items[Index - 1]); }
        public void RemoveAll() { grid.conditions.RemoveAll(c => colKey == null || c.ConditionColKey == colKey); }
        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
        public void SetDefinition(string XMLDefinition) { Read(XElement.Parse(XMLDefinition)); }
        public string GetDefinition() { return Write().ToString(SaveOptions.DisableFormatting); }

        internal XElement Write()
        {
            return new XElement("CellStyleConditions", Items.Select(c => new XElement("CellStyleCondition",
                new XAttribute("styleName", c.StyleName ?? ""), new XAttribute("colKey", c.ConditionColKey ?? ""), new XAttribute("valueSource", (int)c.valueSource),
                new XAttribute("op", (int)c.condition.Operator), new XAttribute("value1", c.condition.Value1 ?? ""), new XAttribute("value2", c.condition.Value2 ?? ""))));
        }

        internal void Read(XElement x)
        {
            RemoveAll();
            foreach (XElement e in x.Elements("CellStyleCondition"))
                Add((string)e.Attribute("styleName"), (sgConditionValueSource)(int)e.Attribute("valueSource"), (sgOperator)(int)e.Attribute("op"),
                    (string)e.Attribute("value1"), (string)e.Attribute("value2"), (string)e.Attribute("colKey"));
        }
    }

    public class GridPrintSettings : SGPrintSettings
    {
        private readonly Grid grid;

        internal GridPrintSettings(Grid grid)
        {
            this.grid = grid;
            HeaderText = FooterText = "";
        }

        public bool RepeatFrozenRows { get; set; }
        public bool TranslateColors { get; set; }
        public float MarginTop { get; set; }
        public float MarginBottom { get; set; }
        public float MarginLeft { get; set; }
        public float MarginRight { get; set; }
        public string HeaderText { get; set; }
        public string FooterText { get; set; }
        public float HeaderHeight { get; set; }
        public float FooterHeight { get; set; }

        /// <summary>Prints the grid's cells as a plain table on the default printer.</summary>
        public void PrintGrid()
        {
            grid.Print(this);
        }

        public void ReservedM1() { }
    }

    /// <summary>The data cells by data row and data column, both counted from 0.</summary>
    public class DataArray : SGArray
    {
        private readonly Grid grid;

        internal DataArray(Grid grid)
        {
            this.grid = grid;
        }

        public object this[int Row, int Col]
        {
            get { return grid.CellValue(grid.HeadingRowCount + Row, grid.HeadingColCount + Col); }
            set { new Cell(grid, grid.HeadingRowCount + Row, grid.HeadingColCount + Col).Value = value; }
        }

        public void Get(int Row, int Col, ref object Val) { Val = this[Row, Col]; }
        public void Set(int Row, int Col, ref object Val) { this[Row, Col] = Val; }
    }
}
