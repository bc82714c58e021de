// Stand-in for Microsoft Excel: a worksheet and its cells. Inserting and deleting cells moves the cells after them
// and the defined names that point there, as Excel does; renaming or deleting a sheet updates those names too.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Excel
{
    internal class Cell
    {
        public object Value;
        public string Formula;
        public string NumberFormat;
        public object ColorIndex;
        public Cell Clone() => (Cell)MemberwiseClone();
        public bool IsEmpty => Value == null && Formula == null && NumberFormat == null && ColorIndex == null;
    }

    public class Worksheet
    {
        internal const int MaxRows = 1048576, MaxColumns = 16384;
        private readonly Dictionary<long, Cell> _cells = new Dictionary<long, Cell>();
        private readonly Workbook _book;
        private XlSheetVisibility _visible = XlSheetVisibility.xlSheetVisible;
        private string _name;
        internal Range Selection;

        internal Worksheet(Workbook book, string name)
        {
            _book = book;
            _name = name;
            Selection = new Range(this, 1, 1, 1, 1);
        }

        public Workbook Parent => _book.Usable(_book);
        public Application Application => Parent.Application;
        public XlSheetVisibility Visible { get => _book.Usable(_visible); set => _visible = _book.Usable(value); }
        public int Index => Parent.Worksheets.List.IndexOf(this) + 1;
        public object Next => Parent.Worksheets.List.ElementAtOrDefault(Index);
        public Range Cells => new Range(this, 1, 1, MaxRows, MaxColumns);

        public string Name
        {
            get => _name;
            set
            {
                // Only a duplicate name is refused here. Excel also refuses a blank name, a name
                // longer than 31 characters, and a name containing characters such as : \ / ? * [
                // ].
                if (Parent.FindSheet(value) is Worksheet other && other != this)
                    throw new COMException("That name is already taken. Try a different one.");
                foreach (var name in Parent.Names.List)
                    if (Address.TryParseReference(Convert.ToString(name.RefersTo), out var sheet, out var r1, out var c1, out var r2, out var c2)
                        && string.Equals(sheet, _name, StringComparison.OrdinalIgnoreCase))
                        name.RefersTo = "=" + Address.QuoteSheet(value) + "!" + Address.AreaText(r1, c1, r2, c2, true, true);
                _name = value;
            }
        }

        public Range UsedRange
        {
            get
            {
                if (CellStore.Count == 0) return new Range(this, 1, 1, 1, 1);
                var keys = _cells.Keys.Select(Split).ToList();
                return new Range(this, keys.Min(k => k.Row), keys.Min(k => k.Column), keys.Max(k => k.Row), keys.Max(k => k.Column));
            }
        }

        public Range Range(object Cell1, object Cell2 = null)
        {
            var first = Cell1 as Range ?? Address.Resolve(Convert.ToString(Cell1), Parent, this);
            if (Cell2 == null) return first;
            var last = Cell2 as Range ?? Address.Resolve(Convert.ToString(Cell2), Parent, this);
            return new Range(this, Math.Min(first.R1, last.R1), Math.Min(first.C1, last.C1), Math.Max(first.R2, last.R2), Math.Max(first.C2, last.C2));
        }

        public void Activate()
        {
            Parent.ActiveWorksheet = this;
            App.Activate(Parent);
        }

        public void Delete()
        {
            // The sheet is removed even when it is the last visible one, whereas Excel refuses
            // that. No confirmation is asked for.
            Parent.Worksheets.List.Remove(this);
            foreach (var name in Parent.Names.List)
                if (Address.TryParseReference(Convert.ToString(name.RefersTo), out var sheet, out var r1, out var c1, out var r2, out var c2)
                    && string.Equals(sheet, _name, StringComparison.OrdinalIgnoreCase))
                    name.RefersTo = "=#REF!" + Address.AreaText(r1, c1, r2, c2, true, true);
            if (Parent.ActiveWorksheet == this) Parent.ActiveWorksheet = Parent.Worksheets.List.FirstOrDefault();
            if (App.Clipboard?.Worksheet == this) App.Clipboard = null;
        }

        /// <summary>Copies the sheet before or after another sheet (of any open workbook), or into a new workbook.</summary>
        public void Copy(object Before = null, object After = null)
        {
            var target = (Before as Worksheet)?.Parent ?? (After as Worksheet)?.Parent ?? App.Workbooks.NewBook(false);
            int position = Before is Worksheet before ? before.Index - 1 : After is Worksheet after ? after.Index : 0;
            var name = _name;
            for (int n = 2; target.FindSheet(name) != null; n++) name = $"{_name} ({n})";
            var copy = target.Worksheets.AddSheet(name, position);
            copy.Visible = Visible;
            foreach (var entry in _cells) copy._cells[entry.Key] = entry.Value.Clone();
            copy.Activate();
        }

        internal ApplicationClass App => (ApplicationClass)Parent.Application;

        private static long Key(int row, int column) => ((long)row << 16) | (uint)column;
        private static (int Row, int Column) Split(long key) => ((int)(key >> 16), (int)(key & 0xFFFF));

        /// <summary>The sheet's cells, refused once its workbook is closed.</summary>
        private Dictionary<long, Cell> CellStore => _book.Usable(_cells);

        internal Cell GetCell(int row, int column) => CellStore.TryGetValue(Key(row, column), out var cell) ? cell : null;

        internal Cell EnsureCell(int row, int column)
        {
            var key = Key(row, column);
            if (!CellStore.TryGetValue(key, out var cell)) _cells[key] = cell = new Cell();
            return cell;
        }

        internal void SetCell(int row, int column, Cell cell)
        {
            if (cell == null || cell.IsEmpty) CellStore.Remove(Key(row, column));
            else CellStore[Key(row, column)] = cell;
        }

        /// <summary>The cells that hold anything within an area, row by row.</summary>
        internal List<(int Row, int Column, Cell Cell)> CellsIn(int r1, int c1, int r2, int c2) =>
            CellStore.Select(e => (Split(e.Key), e.Value))
                  .Where(e => e.Item1.Row >= r1 && e.Item1.Row <= r2 && e.Item1.Column >= c1 && e.Item1.Column <= c2)
                  .Select(e => (e.Item1.Row, e.Item1.Column, e.Value))
                  .OrderBy(e => e.Row).ThenBy(e => e.Column).ToList();

        /// <summary>
        /// Inserts (count &gt; 0) or deletes (count &lt; 0) rows (or columns) at position within the band of columns (or
        /// rows) band1..band2: the cells after them move, and so do the names that lie within the band.
        /// </summary>
        internal void Shift(bool rows, int at, int count, int band1, int band2, bool formatFromBefore = false)
        {
            int max = rows ? MaxRows : MaxColumns;
            var moved = new List<(long Key, Cell Cell)>();
            foreach (var entry in CellStore.ToList())
            {
                var (r, c) = Split(entry.Key);
                int pos = rows ? r : c, other = rows ? c : r;
                if (other < band1 || other > band2 || pos < at) continue;
                _cells.Remove(entry.Key);
                if (count < 0 && pos < at - count) continue;
                int to = pos + count;
                // A cell pushed past the sheet's last row or column is dropped without an error,
                // whereas Excel refuses an insert that would push non-empty cells off the sheet.
                if (to <= max) moved.Add((rows ? Key(to, c) : Key(r, to), entry.Value));
            }
            foreach (var (key, cell) in moved) _cells[key] = cell;
            if (count > 0 && formatFromBefore && at > 1)
                foreach (var (r, c, cell) in rows ? CellsIn(at - 1, band1, at - 1, band2) : CellsIn(band1, at - 1, band2, at - 1))
                    for (int i = 0; i < count; i++)
                    {
                        var inserted = rows ? EnsureCell(at + i, c) : EnsureCell(r, at + i);
                        inserted.NumberFormat = cell.NumberFormat;
                        inserted.ColorIndex = cell.ColorIndex;
                    }
            // Only defined names follow the move. The Formula texts of cells keep their old
            // references, whereas Excel rewrites references in formulas too.
            foreach (var name in Parent.Names.List)
            {
                if (!Address.TryParseReference(Convert.ToString(name.RefersTo), out var sheet, out var r1, out var c1, out var r2, out var c2)
                    || !string.Equals(sheet, _name, StringComparison.OrdinalIgnoreCase)) continue;
                if ((rows ? c1 : r1) < band1 || (rows ? c2 : r2) > band2) continue;
                bool kept = rows ? ShiftSpan(ref r1, ref r2, at, count, max) : ShiftSpan(ref c1, ref c2, at, count, max);
                name.RefersTo = "=" + (kept ? Address.QuoteSheet(_name) : "#REF") + "!" + Address.AreaText(r1, c1, r2, c2, true, true);
            }
        }

        private static bool ShiftSpan(ref int p1, ref int p2, int at, int count, int max)
        {
            if (count > 0)
            {
                if (p1 >= at) p1 = Math.Min(p1 + count, max);
                if (p2 >= at) p2 = Math.Min(p2 + count, max);
                return true;
            }
            int last = at - count - 1;
            if (p2 < at) return true;
            if (p1 > last) { p1 += count; p2 += count; return true; }
            int n1 = Math.Min(p1, at), n2 = p2 > last ? p2 + count : at - 1;
            if (n2 < n1) return false;
            p1 = n1; p2 = n2;
            return true;
        }

        internal IEnumerable<XElement> CellElements() =>
            CellsIn(1, 1, MaxRows, MaxColumns).Select(e => new XElement("c",
                new XAttribute("r", Address.ColumnName(e.Column) + e.Row),
                e.Cell.Value == null ? null : new XAttribute("t", e.Cell.Value is double ? "n" : e.Cell.Value is bool ? "b" : e.Cell.Value is DateTime ? "d" : "s"),
                e.Cell.Formula == null ? null : new XAttribute("f", e.Cell.Formula),
                e.Cell.NumberFormat == null ? null : new XAttribute("fmt", e.Cell.NumberFormat),
                e.Cell.ColorIndex == null ? null : new XAttribute("color", Convert.ToString(e.Cell.ColorIndex, CultureInfo.InvariantCulture)),
                e.Cell.Value is DateTime date ? date.ToString("o") : Convert.ToString(e.Cell.Value, CultureInfo.InvariantCulture)));

        internal void LoadCells(IEnumerable<XElement> cells)
        {
            foreach (var element in cells)
            {
                Address.TryParseArea((string)element.Attribute("r"), out var row, out var column, out _, out _);
                var cell = EnsureCell(row, column);
                var text = element.Value;
                switch ((string)element.Attribute("t"))
                {
                    case "n": cell.Value = double.Parse(text, CultureInfo.InvariantCulture); break;
                    case "b": cell.Value = bool.Parse(text); break;
                    case "d": cell.Value = DateTime.Parse(text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind); break;
                    case "s": cell.Value = text; break;
                }
                cell.Formula = (string)element.Attribute("f");
                cell.NumberFormat = (string)element.Attribute("fmt");
                if (element.Attribute("color") != null) cell.ColorIndex = int.Parse((string)element.Attribute("color"), CultureInfo.InvariantCulture);
            }
        }
    }
}
