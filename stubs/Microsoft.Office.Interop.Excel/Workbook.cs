// Stand-in for Microsoft Excel: workbooks, their sheets and defined names, and the workbook file. A file is plain
// XML: <workbook> holding <sheet name visible> elements with <c r="A1" t f fmt color>value</c> cells, <name name
// refersTo/> and <customXmlPart id>xml text</customXmlPart>.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Excel
{
    public class Workbook
    {
        private readonly ApplicationClass _app;
        private readonly Sheets _worksheets;
        private readonly Names _names;
        private readonly CustomXMLParts _customXMLParts = new CustomXMLParts();
        private bool _closed;
        internal Worksheet ActiveWorksheet;

        internal Workbook(ApplicationClass app, string name)
        {
            _app = app;
            Name = name;
            _worksheets = new Sheets(this);
            _names = new Names(this);
            Window = new Window(this);
        }

        public Application Application => Usable<Application>(_app);
        public string Name { get; private set; }
        public string FullName { get; private set; }
        public Sheets Worksheets => Usable(_worksheets);
        public Sheets Sheets => Worksheets;
        public Names Names => Usable(_names);
        public CustomXMLParts CustomXMLParts => Usable(_customXMLParts);
        public object ActiveSheet => ActiveWorksheet;
        public bool Saved { get; set; } = true;
        internal Window Window { get; }
        public Windows Windows => new Windows(new[] { Window });

        public void Activate() => Usable(_app).Activate(this);

        /// <summary>Gives value while the workbook is open: Excel refuses the objects of a closed workbook.</summary>
        internal T Usable<T>(T value) => _closed ? throw new COMException("Exception from HRESULT: 0x800A01A8") : value;

        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null)
        {
            // An omitted or false SaveChanges closes the workbook without saving or asking,
            // whereas Excel asks the user about unsaved changes when SaveChanges is omitted.
            // RouteWorkbook is ignored in this stub.
            if (SaveChanges is bool save && save) SaveAs(Filename ?? FullName);
            Usable(_app).Workbooks.List.Remove(this);
            _app.Closed(this);
            _closed = true;
        }

        public void Save() => SaveAs(FullName);

        /// <summary>
        /// FileFormat and Password are ignored, so the file is always this stub's XML, whereas
        /// Excel writes the chosen format and protects the file with the password.
        /// </summary>
        public void SaveAs(object Filename = null, object FileFormat = null, object Password = null)
        {
            var path = Path.GetFullPath(Convert.ToString(Filename));
            Write(path);
            FullName = path;
            Name = Path.GetFileName(path);
            Saved = true;
        }

        public void SaveCopyAs(object Filename = null) => Write(Path.GetFullPath(Convert.ToString(Filename)));

        private void Write(string path)
        {
            var root = new XElement("workbook");
            foreach (Worksheet sheet in Worksheets.List)
                root.Add(new XElement("sheet", new XAttribute("name", sheet.Name),
                    new XAttribute("visible", (int)sheet.Visible), sheet.CellElements()));
            foreach (Name name in Names.List)
                root.Add(new XElement("name", new XAttribute("name", name.Name), new XAttribute("refersTo", name.RefersTo)));
            foreach (CustomXMLPart part in CustomXMLParts)
                root.Add(new XElement("customXmlPart", new XAttribute("id", part.Id), part.XML));
            new XDocument(root).Save(path);
        }

        internal static Workbook Load(ApplicationClass app, string fileName)
        {
            var path = Path.GetFullPath(fileName);
            XElement root;
            try { root = XDocument.Load(path).Root; }
            catch (Exception ex) when (!(ex is FileNotFoundException))
            {
                throw new COMException($"Excel cannot open the file '{Path.GetFileName(path)}' because the file format or file extension is not valid.", ex);
            }
            if (root?.Name != "workbook") throw new COMException($"Excel cannot open the file '{Path.GetFileName(path)}' because the file format or file extension is not valid.");
            var book = new Workbook(app, Path.GetFileName(path)) { FullName = path };
            foreach (var element in root.Elements("sheet"))
            {
                var sheet = book.Worksheets.AddSheet((string)element.Attribute("name"), book.Worksheets.Count);
                sheet.Visible = (XlSheetVisibility)(int)element.Attribute("visible");
                sheet.LoadCells(element.Elements("c"));
            }
            foreach (var element in root.Elements("name"))
                book.Names.List.Add(new DefinedName(book, (string)element.Attribute("name"), (string)element.Attribute("refersTo")));
            foreach (var element in root.Elements("customXmlPart"))
                book.CustomXMLParts.AddPart((string)element.Attribute("id"), element.Value);
            book.ActiveWorksheet = book.Worksheets.List.FirstOrDefault();
            return book;
        }

        internal Worksheet FindSheet(string name) =>
            Worksheets.List.FirstOrDefault(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));
    }

    /// <summary>A workbook's sheets (all of them are worksheets here).</summary>
    public class Sheets : IEnumerable
    {
        private readonly Workbook _book;
        internal readonly List<Worksheet> List = new List<Worksheet>();

        internal Sheets(Workbook book) => _book = book;

        public int Count => List.Count;

        public object this[object Index] =>
            (Index is string name ? _book.FindSheet(name) : List.ElementAtOrDefault(Convert.ToInt32(Index) - 1))
            ?? throw new COMException("Invalid index. (Exception from HRESULT: 0x8002000B (DISP_E_BADINDEX))");

        /// <summary>Adds a new worksheet before the active sheet (or Before/After) and makes it the active sheet.</summary>
        public object Add(object Before = null, object After = null, object Count = null, object Type = null)
        {
            // Count and Type are ignored, so each call adds exactly one worksheet, whereas Excel
            // adds Count sheets of the given Type.
            int number = 1;
            while (_book.FindSheet("Sheet" + number) != null) number++;
            int position = Before is Worksheet before ? List.IndexOf(before)
                : After is Worksheet after ? List.IndexOf(after) + 1
                : _book.ActiveWorksheet == null ? 0 : List.IndexOf(_book.ActiveWorksheet);
            var sheet = AddSheet("Sheet" + number, position);
            _book.ActiveWorksheet = sheet;
            ((ApplicationClass)_book.Application).OnNewSheet(_book, sheet);
            return sheet;
        }

        internal Worksheet AddSheet(string name, int position)
        {
            var sheet = new Worksheet(_book, name);
            List.Insert(position, sheet);
            return sheet;
        }

        public IEnumerator GetEnumerator() => List.ToList().GetEnumerator();
    }

    public class Names : IEnumerable
    {
        private readonly Workbook _book;
        internal readonly List<Name> List = new List<Name>();

        internal Names(Workbook book) => _book = book;

        public int Count => List.Count;

        public Name Item(object Index = null, object IndexLocal = null, object RefersTo = null) =>
            (Index is string name ? Find(name) : List.ElementAtOrDefault(Convert.ToInt32(Index ?? IndexLocal) - 1))
            ?? throw new COMException("Exception from HRESULT: 0x800A03EC");

        /// <summary>
        /// Defines (or redefines) a name. RefersTo is a range or a formula text beginning with "="; any other text is
        /// kept as a text constant, as Excel does.
        /// </summary>
        public Name Add(object Name = null, object RefersTo = null, object Visible = null, object MacroType = null,
            object ShortcutKey = null, object Category = null, object NameLocal = null, object RefersToLocal = null)
        {
            // Visible, MacroType, ShortcutKey and Category are ignored, so every name stays
            // visible, whereas Excel hides a name added with Visible set to false.
            var text = Convert.ToString(Name ?? NameLocal);
            if (!Regex.IsMatch(text ?? "", @"^[A-Za-z_\\][A-Za-z0-9_.\\]*$") || Address.TryParseArea(text, out _, out _, out _, out _))
                throw new COMException("The name that you entered is not valid.");
            var refersTo = RefersTo ?? RefersToLocal;
            var formula = refersTo is Range range ? "=" + range.ExternalAddress()
                : Convert.ToString(refersTo, CultureInfo.InvariantCulture);
            if (!formula.StartsWith("=")) formula = "=\"" + formula.Replace("\"", "\"\"") + "\"";
            var name = Find(text);
            if (name == null) List.Add(name = new DefinedName(_book, text, formula));
            else name.RefersTo = formula;
            return name;
        }

        internal Name Find(string name) =>
            List.FirstOrDefault(n => string.Equals(n.Name, name, StringComparison.OrdinalIgnoreCase));

        public IEnumerator GetEnumerator() => List.ToList().GetEnumerator();
    }

    /// <summary>A defined name of a workbook.</summary>
    public interface Name
    {
        string Name { get; set; }
        object RefersTo { get; set; }
        Range RefersToRange { get; }
        void Delete();
    }

    internal class DefinedName : Name
    {
        private readonly Workbook _book;

        internal DefinedName(Workbook book, string name, string refersTo)
        {
            _book = book;
            Name = name;
            RefersTo = refersTo;
        }

        public string Name { get; set; }
        public object RefersTo { get; set; }
        public Range RefersToRange => Address.Resolve(Convert.ToString(RefersTo), _book, null);
        public void Delete() => _book.Names.List.Remove(this);
    }
}
