// Stand-in for Microsoft Excel: a range of cells (an area of one worksheet, seen as cells, rows or columns) and the
// A1 addresses that name it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;

namespace Microsoft.Office.Interop.Excel
{
    public class Range : IEnumerable
    {
        internal enum Kind { Cells, Rows, Columns }

        internal readonly Worksheet Sheet;
        internal readonly int R1, C1, R2, C2;
        private readonly Kind _kind;
        private string _findWhat;
        private object _findLookIn, _findLookAt, _findMatchCase;
        private bool _findBackward;

        internal Range(Worksheet sheet, int r1, int c1, int r2, int c2, Kind kind = Kind.Cells)
        {
            if (r1 < 1 || c1 < 1 || r2 > Worksheet.MaxRows || c2 > Worksheet.MaxColumns || r2 < r1 || c2 < c1)
                throw new COMException("Exception from HRESULT: 0x800A03EC");
            Sheet = sheet; R1 = r1; C1 = c1; R2 = r2; C2 = c2; _kind = kind;
        }

        public Worksheet Worksheet => Sheet;
        public Application Application => Sheet.Application;
        public int Row => R1;
        public int Column => C1;
        public Range Rows => new Range(Sheet, R1, C1, R2, C2, Kind.Rows);
        public Range Columns => new Range(Sheet, R1, C1, R2, C2, Kind.Columns);
        public Range Cells => new Range(Sheet, R1, C1, R2, C2);
        public Range EntireColumn => new Range(Sheet, 1, C1, Worksheet.MaxRows, C2);
        private int RowCount => R2 - R1 + 1;
        private int ColumnCount => C2 - C1 + 1;

        public int Count => _kind == Kind.Rows ? RowCount : _kind == Kind.Columns ? ColumnCount : RowCount * ColumnCount;

        /// <summary>A cell by row and column, or by one index the n-th row, column or cell; indexes may pass the edges.</summary>
        [IndexerName("Item")]
        public Range this[object RowIndex, object ColumnIndex = null]
        {
            get
            {
                int i = Convert.ToInt32(RowIndex) - 1;
                if (ColumnIndex != null) return Cell(R1 + i, C1 + Convert.ToInt32(ColumnIndex) - 1);
                if (_kind == Kind.Rows) return new Range(Sheet, R1 + i, C1, R1 + i, C2);
                if (_kind == Kind.Columns) return new Range(Sheet, R1, C1 + i, R2, C1 + i);
                return Cell(R1 + i / ColumnCount, C1 + i % ColumnCount);
            }
        }

        private Range Cell(int row, int column) => new Range(Sheet, row, column, row, column);

        public IEnumerator GetEnumerator()
        {
            for (int i = 1; i <= Count; i++) yield return this[i];
        }

        public Range Offset(object RowOffset = null, object ColumnOffset = null)
        {
            int dr = RowOffset == null ? 0 : Convert.ToInt32(RowOffset), dc = ColumnOffset == null ? 0 : Convert.ToInt32(ColumnOffset);
            return new Range(Sheet, R1 + dr, C1 + dc, R2 + dr, C2 + dc);
        }

        public Range Resize(object RowSize = null, object ColumnSize = null)
        {
            int rows = RowSize == null ? RowCount : Convert.ToInt32(RowSize), columns = ColumnSize == null ? ColumnCount : Convert.ToInt32(ColumnSize);
            return new Range(Sheet, R1, C1, R1 + rows - 1, C1 + columns - 1);
        }

        public string Address(object RowAbsolute = null, object ColumnAbsolute = null, object ReferenceStyle = null,
            object External = null, object RelativeTo = null)
        {
            // ReferenceStyle and RelativeTo are ignored, so the text is always A1 style, even for
            // xlR1C1, which Excel answers in R1C1 style.
            var text = Excel.Address.AreaText(R1, C1, R2, C2, RowAbsolute == null || Convert.ToBoolean(RowAbsolute),
                ColumnAbsolute == null || Convert.ToBoolean(ColumnAbsolute));
            return External != null && Convert.ToBoolean(External)
                ? "[" + Sheet.Parent.Name + "]" + Excel.Address.QuoteSheet(Sheet.Name) + "!" + text : text;
        }

        internal string ExternalAddress() => Excel.Address.QuoteSheet(Sheet.Name) + "!" + Excel.Address.AreaText(R1, C1, R2, C2, true, true);

        /// <summary>The first cell's value, or a 1-based array of all values; setting it sets every cell (or cell by cell from an array).</summary>
        public object Value
        {
            get
            {
                // Enter leaves a formula cell's value null and nothing calculates it, so Value
                // gives null here where Excel returns the formula's result.
                if (RowCount == 1 && ColumnCount == 1) return Sheet.GetCell(R1, C1)?.Value;
                var values = Array.CreateInstance(typeof(object), new[] { RowCount, ColumnCount }, new[] { 1, 1 });
                foreach (var (row, column, cell) in Sheet.CellsIn(R1, C1, R2, C2)) values.SetValue(cell.Value, row - R1 + 1, column - C1 + 1);
                return values;
            }
            set
            {
                var values = value as Array;
                // A one-dimensional array throws here, having no second bound, where Excel writes
                // it across a row; an array smaller than the range also throws, where Excel fills
                // the rest with #N/A.
                for (int r = R1; r <= R2; r++)
                    for (int c = C1; c <= C2; c++)
                        Enter(r, c, values == null ? value : values.GetValue(r - R1 + values.GetLowerBound(0), c - C1 + values.GetLowerBound(1)));
            }
        }

        /// <summary>Puts a value into a cell as Excel takes typed input: text beginning with "=" is a formula and number text a number, unless the cell is formatted as text ("@").</summary>
        private void Enter(int row, int column, object value)
        {
            var cell = Sheet.EnsureCell(row, column);
            cell.Formula = null;
            cell.Value = null;
            if (value is string text)
            {
                // Only formulas and numbers are recognised: text such as TRUE or a date stays
                // text, where Excel would enter a boolean or a date.
                if (text.StartsWith("=") && text.Length > 1 && cell.NumberFormat != "@") cell.Formula = text;
                else if (cell.NumberFormat != "@" && double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, out var number)) cell.Value = number;
                else if (text.Length > 0) cell.Value = text;
            }
            else if (value is bool || value is DateTime) cell.Value = value;
            else if (value is IConvertible && !(value is char)) cell.Value = Convert.ToDouble(value, CultureInfo.InvariantCulture);
            else if (value != null) cell.Value = value.ToString();
            Sheet.SetCell(row, column, cell);
        }

        /// <summary>The text a cell shows (no formula is calculated, so a formula cell shows nothing).</summary>
        public object Text => CellText(Sheet.GetCell(R1, C1));

        private static string CellText(Cell cell)
        {
            switch (cell?.Value)
            {
                case null: return "";
                case bool b: return b ? "TRUE" : "FALSE";
                // The cell's NumberFormat is not applied: a number shows as Convert.ToString in
                // the current culture gives it, where Excel shows it formatted.
                case DateTime d: return d.ToString("d", CultureInfo.CurrentCulture);
                default: return Convert.ToString(cell.Value, CultureInfo.CurrentCulture);
            }
        }

        private static string FormulaText(Cell cell) => cell?.Formula ?? CellText(cell);

        public object Formula
        {
            get => FormulaText(Sheet.GetCell(R1, C1));
            set => Value = value;
        }

        public object NumberFormat
        {
            get => Sheet.GetCell(R1, C1)?.NumberFormat ?? "General";
            set { ForEachCell(cell => cell.NumberFormat = Convert.ToString(value)); }
        }

        public Interior Interior => new Interior(this);

        internal void ForEachCell(Action<Cell> change)
        {
            for (int r = R1; r <= R2; r++)
                for (int c = C1; c <= C2; c++)
                {
                    var cell = Sheet.EnsureCell(r, c);
                    change(cell);
                    Sheet.SetCell(r, c, cell);
                }
        }

        /// <summary>The defined name that refers to exactly this range.</summary>
        public object Name
        {
            get => Sheet.Parent.Names.List.FirstOrDefault(n =>
                       Excel.Address.TryParseReference(Convert.ToString(n.RefersTo), out var sheet, out var r1, out var c1, out var r2, out var c2)
                       && string.Equals(sheet, Sheet.Name, StringComparison.OrdinalIgnoreCase) && r1 == R1 && c1 == C1 && r2 == R2 && c2 == C2)
                   ?? throw new COMException("Exception from HRESULT: 0x800A03EC");
            set => Sheet.Parent.Names.Add(value, this);
        }

        public object Select()
        {
            if (Sheet.Parent.ActiveWorksheet != Sheet || Sheet.App.ActiveWorkbook != Sheet.Parent)
                throw new COMException("Select method of Range class failed");
            Sheet.Selection = Cells;
            return true;
        }

        public object Clear()
        {
            foreach (var (row, column, _) in Sheet.CellsIn(R1, C1, R2, C2)) Sheet.SetCell(row, column, null);
            return true;
        }

        /// <summary>Copies to Destination, or without one onto Excel's clipboard for PasteSpecial.</summary>
        public object Copy(object Destination = null)
        {
            if (Destination == null) Sheet.App.Clipboard = this;
            else Paste(this, (Range)Destination, XlPasteType.xlPasteAll, false);
            return true;
        }

        public object PasteSpecial(object Paste = null, object Operation = null, object SkipBlanks = null, object Transpose = null)
        {
            var source = Sheet.App.Clipboard ?? throw new COMException("PasteSpecial method of Range class failed");
            // Operation, SkipBlanks and Transpose are ignored, where Excel applies them.
            Range.Paste(source, this, Paste == null ? XlPasteType.xlPasteAll : (XlPasteType)Convert.ToInt32(Paste), false);
            return true;
        }

        /// <summary>Fills Destination by repeating this range's rows (or columns) over it.</summary>
        public object AutoFill(Range Destination, object Type = null)
        {
            // Type is ignored and no series is extended: filling 1 and 2 down four rows gives 1,
            // 2, 1, 2, where Excel continues with 3, 4.
            Paste(this, Destination, XlPasteType.xlPasteAll, true);
            return true;
        }

        /// <summary>
        /// Lays the source over the destination: one copy at its top-left cell, or repeated over the whole destination
        /// where it is a multiple of the source (always, for a fill).
        /// </summary>
        private static void Paste(Range source, Range destination, XlPasteType what, bool fill)
        {
            int rows = source.RowCount, columns = source.ColumnCount;
            bool repeat = fill || destination.RowCount % rows == 0 && destination.ColumnCount % columns == 0;
            int lastRow = repeat ? destination.R2 : destination.R1 + rows - 1, lastColumn = repeat ? destination.C2 : destination.C1 + columns - 1;
            var cells = new Dictionary<(int, int), Cell>();
            foreach (var (row, column, cell) in source.Sheet.CellsIn(source.R1, source.C1, source.R2, source.C2))
                cells[(row - source.R1, column - source.C1)] = cell.Clone();
            for (int r = destination.R1; r <= lastRow; r++)
                for (int c = destination.C1; c <= lastColumn; c++)
                {
                    cells.TryGetValue(((r - destination.R1) % rows, (c - destination.C1) % columns), out var from);
                    var to = what == XlPasteType.xlPasteAll ? new Cell() : destination.Sheet.GetCell(r, c) ?? new Cell();
                    if (what != XlPasteType.xlPasteValues) { to.NumberFormat = from?.NumberFormat; to.ColorIndex = from?.ColorIndex; }
                    // Formulas are copied as written, without shifting relative references, which
                    // Excel adjusts to the new position.
                    if (what != XlPasteType.xlPasteFormats) { to.Value = from?.Value; to.Formula = from?.Formula; }
                    destination.Sheet.SetCell(r, c, to);
                }
        }

        private bool ShiftsDown(object shift) =>
            shift != null ? Convert.ToInt32(shift) == (int)XlInsertShiftDirection.xlShiftDown || Convert.ToInt32(shift) == (int)XlDeleteShiftDirection.xlShiftUp
                          : C1 == 1 && C2 == Worksheet.MaxColumns || !(R1 == 1 && R2 == Worksheet.MaxRows) && ColumnCount >= RowCount;

        public object Insert(object Shift = null, object CopyOrigin = null)
        {
            bool fromBefore = CopyOrigin == null || Convert.ToInt32(CopyOrigin) == (int)XlInsertFormatOrigin.xlFormatFromLeftOrAbove;
            if (ShiftsDown(Shift)) Sheet.Shift(true, R1, RowCount, C1, C2, fromBefore);
            else Sheet.Shift(false, C1, ColumnCount, R1, R2, fromBefore);
            return true;
        }

        public object Delete(object Shift = null)
        {
            if (ShiftsDown(Shift)) Sheet.Shift(true, R1, -RowCount, C1, C2);
            else Sheet.Shift(false, C1, -ColumnCount, R1, R2);
            return true;
        }

        /// <summary>The next cell after After (by default after the first cell, wrapping round) whose text holds What.</summary>
        public Range Find(object What, object After = null, object LookIn = null, object LookAt = null, object SearchOrder = null,
            object SearchDirection = null, object MatchCase = null, object MatchByte = null, object SearchFormat = null)
        {
            _findWhat = Convert.ToString(What, CultureInfo.CurrentCulture);
            _findLookIn = LookIn; _findLookAt = LookAt; _findMatchCase = MatchCase;
            _findBackward = SearchDirection != null && Convert.ToInt32(SearchDirection) == (int)XlSearchDirection.xlPrevious;
            // SearchOrder, MatchByte and SearchFormat are ignored, where Excel applies them.
            return FindNext(After);
        }

        /// <summary>
        /// The search settings live on this Range object only, so FindNext must be called on the
        /// object Find was called on; on another Range they are unset, where Excel keeps them for
        /// the application.
        /// </summary>
        public Range FindNext(object After = null)
        {
            var after = After as Range ?? Cell(R1, C1);
            var comparison = _findMatchCase != null && Convert.ToBoolean(_findMatchCase) ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
            bool whole = _findLookAt != null && Convert.ToInt32(_findLookAt) == (int)XlLookAt.xlWhole;
            bool values = _findLookIn != null && Convert.ToInt32(_findLookIn) == (int)XlFindLookIn.xlValues;
            var found = Sheet.CellsIn(R1, C1, R2, C2).Where(e =>
            {
                var text = values ? CellText(e.Cell) : FormulaText(e.Cell);
                // What is matched literally; Excel treats * and ? in it as wildcards.
                return whole ? string.Equals(text, _findWhat, comparison) : text.IndexOf(_findWhat, comparison) >= 0;
            }).ToList();
            if (_findBackward) found.Reverse();
            if (found.Count == 0) return null;
            Func<(int Row, int Column, Cell Cell), bool> isAfter = e =>
                (e.Row - after.R1 != 0 ? e.Row - after.R1 : e.Column - after.C1) * (_findBackward ? -1 : 1) > 0;
            var next = found.FirstOrDefault(isAfter);
            if (next.Cell == null) next = found[0];
            return Cell(next.Row, next.Column);
        }

        /// <summary>Replaces What by Replacement in the text of every cell of the range.</summary>
        public bool Replace(object What, object Replacement, object LookAt = null, object SearchOrder = null, object MatchCase = null)
        {
            var what = Convert.ToString(What, CultureInfo.CurrentCulture);
            var with = Convert.ToString(Replacement, CultureInfo.CurrentCulture);
            var options = MatchCase != null && Convert.ToBoolean(MatchCase) ? RegexOptions.None : RegexOptions.IgnoreCase;
            bool whole = LookAt != null && Convert.ToInt32(LookAt) == (int)XlLookAt.xlWhole;
            foreach (var (row, column, cell) in Sheet.CellsIn(R1, C1, R2, C2))
            {
                var text = FormulaText(cell);
                // Here too * and ? match only themselves, not as Excel's wildcards.
                var pattern = whole ? "^" + Regex.Escape(what) + "$" : Regex.Escape(what);
                if (what.Length > 0 && Regex.IsMatch(text, pattern, options))
                    Cell(row, column).Value = Regex.Replace(text, pattern, with.Replace("$", "$$"), options);
            }
            return true;
        }
    }

    public class Interior
    {
        private readonly Range _range;
        internal Interior(Range range) => _range = range;

        public object ColorIndex
        {
            get => _range.Sheet.GetCell(_range.R1, _range.C1)?.ColorIndex ?? -4142;
            set => _range.ForEachCell(cell => cell.ColorIndex = value);
        }
    }

    /// <summary>A1 addresses: "B3", "$A$1:$C$9", "A:C", "2:5", with or without "Sheet!" ("'My Sheet'!", "[Book]Sheet!") and "=".</summary>
    internal static class Address
    {
        public static string ColumnName(int column) =>
            column <= 0 ? "" : ColumnName((column - 1) / 26) + (char)('A' + (column - 1) % 26);

        public static string AreaText(int r1, int c1, int r2, int c2, bool rowAbsolute, bool columnAbsolute)
        {
            string row = rowAbsolute ? "$" : "", column = columnAbsolute ? "$" : "";
            if (r1 == 1 && r2 == Worksheet.MaxRows) return $"{column}{ColumnName(c1)}:{column}{ColumnName(c2)}";
            if (c1 == 1 && c2 == Worksheet.MaxColumns) return $"{row}{r1}:{row}{r2}";
            var first = $"{column}{ColumnName(c1)}{row}{r1}";
            return r1 == r2 && c1 == c2 ? first : $"{first}:{column}{ColumnName(c2)}{row}{r2}";
        }

        public static string QuoteSheet(string name) =>
            Regex.IsMatch(name, @"^[A-Za-z_][A-Za-z0-9_.]*$") && !TryParseArea(name, out _, out _, out _, out _)
                ? name : "'" + name.Replace("'", "''") + "'";

        private static readonly Regex Part = new Regex(@"^\$?([A-Za-z]{1,3})?\$?([0-9]{1,7})?$");

        public static bool TryParseArea(string text, out int r1, out int c1, out int r2, out int c2)
        {
            r1 = c1 = r2 = c2 = 0;
            var parts = (text ?? "").Trim().Split(':');
            if (parts.Length > 2) return false;
            var first = Part.Match(parts[0]);
            var last = Part.Match(parts[parts.Length - 1]);
            if (!first.Success || !last.Success || parts[0].Trim('$').Length == 0 || parts[parts.Length - 1].Trim('$').Length == 0) return false;
            bool hasColumn = first.Groups[1].Success, hasRow = first.Groups[2].Success;
            if (hasColumn != last.Groups[1].Success || hasRow != last.Groups[2].Success) return false;
            if (parts.Length == 1 && !(hasColumn && hasRow)) return false;
            c1 = hasColumn ? ColumnNumber(first.Groups[1].Value) : 1;
            c2 = hasColumn ? ColumnNumber(last.Groups[1].Value) : Worksheet.MaxColumns;
            r1 = hasRow ? int.Parse(first.Groups[2].Value) : 1;
            r2 = hasRow ? int.Parse(last.Groups[2].Value) : Worksheet.MaxRows;
            if (r1 > r2) (r1, r2) = (r2, r1);
            if (c1 > c2) (c1, c2) = (c2, c1);
            return r1 >= 1 && c1 >= 1 && r2 <= Worksheet.MaxRows && c2 <= Worksheet.MaxColumns;
        }

        private static int ColumnNumber(string name) =>
            name.ToUpperInvariant().Aggregate(0, (sum, letter) => sum * 26 + letter - 'A' + 1);

        /// <summary>Splits "=Sheet!A1" (sheet and "=" optional) into the book, the unquoted sheet name and the area text.</summary>
        private static void SplitReference(string text, out string book, out string sheet, out string area)
        {
            text = (text ?? "").Trim().TrimStart('=');
            book = sheet = null;
            int bang = text.StartsWith("'") ? text.IndexOf("'!", 1, StringComparison.Ordinal) + 1 : text.LastIndexOf('!');
            while (text.StartsWith("'") && bang > 0 && text.Substring(1, bang - 1).Replace("''", "").Contains("'"))
                bang = text.IndexOf("'!", bang + 1, StringComparison.Ordinal) + 1;
            if (bang <= 0) { area = text; return; }
            sheet = text.Substring(0, bang);
            area = text.Substring(bang + 1);
            if (sheet.StartsWith("'") && sheet.EndsWith("'")) sheet = sheet.Substring(1, sheet.Length - 2).Replace("''", "'");
            int close = sheet.IndexOf(']');
            if (sheet.StartsWith("[") && close > 0) { book = sheet.Substring(1, close - 1); sheet = sheet.Substring(close + 1); }
        }

        public static bool TryParseReference(string text, out string sheet, out int r1, out int c1, out int r2, out int c2)
        {
            SplitReference(text, out _, out sheet, out var area);
            r1 = c1 = r2 = c2 = 0;
            return sheet != null && TryParseArea(area, out r1, out c1, out r2, out c2);
        }

        /// <summary>The range an address or a defined name of the workbook names; a bare address lies on the given (or active) sheet.</summary>
        public static Range Resolve(string text, Workbook book, Worksheet sheet, int depth = 0)
        {
            SplitReference(text, out var bookName, out var sheetName, out var area);
            if (bookName != null) book = ((ApplicationClass)book.Application).Workbooks.List.FirstOrDefault(b => string.Equals(b.Name, bookName, StringComparison.OrdinalIgnoreCase));
            var target = sheetName == null ? sheet ?? book?.ActiveWorksheet : book?.FindSheet(sheetName);
            if (target != null && TryParseArea(area, out var r1, out var c1, out var r2, out var c2))
                return new Range(target, r1, c1, r2, c2);
            var name = sheetName == null && depth < 10 ? book?.Names.Find(area) : null;
            if (name != null) return Resolve(Convert.ToString(name.RefersTo), book, null, depth + 1);
            throw new COMException("Exception from HRESULT: 0x800A03EC");
        }
    }
}
