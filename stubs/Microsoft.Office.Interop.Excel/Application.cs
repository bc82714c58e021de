// Stand-in for Microsoft Excel (the host program behind Microsoft.Office.Interop.Excel): the members that
// 034_ExcelAddInVP and 028_SCPlugInMigration call. Workbooks, sheets, cells, names and custom XML parts are kept in
// memory and saved to and opened from the files the code names, as plain XML (see Workbook.cs). No formulas are
// calculated. Created by New ApplicationClass and by CreateObject("Excel.Application").
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>
    /// An in-memory Excel application: the workbook list, the active workbook and a copied range
    /// are its state; workbooks become active as they are added or opened, and closing one
    /// activates the last remaining book. WorkbookActivate fires on each change, WorkbookNewSheet
    /// through OnNewSheet.
    /// </summary>
    public enum XlReferenceStyle { xlA1 = 1, xlR1C1 = -4150 }
    public enum XlPasteType { xlPasteAll = -4104, xlPasteFormats = -4122, xlPasteValues = -4163 }
    public enum XlPasteSpecialOperation { xlPasteSpecialOperationNone = -4142 }
    public enum XlInsertShiftDirection { xlShiftDown = -4121, xlShiftToRight = -4161 }
    public enum XlInsertFormatOrigin { xlFormatFromLeftOrAbove = 0, xlFormatFromRightOrBelow = 1 }
    public enum XlDeleteShiftDirection { xlShiftToLeft = -4159, xlShiftUp = -4162 }
    public enum XlWindowState { xlMaximized = -4137, xlMinimized = -4140, xlNormal = -4143 }
    public enum XlSearchDirection { xlNext = 1, xlPrevious = 2 }
    public enum XlLookAt { xlWhole = 1, xlPart = 2 }
    public enum XlFindLookIn { xlFormulas = -4123, xlComments = -4144, xlValues = -4163 }
    public enum XlAutoFillType { xlFillDefault = 0 }
    public enum XlSheetVisibility { xlSheetVisible = -1, xlSheetHidden = 0, xlSheetVeryHidden = 2 }
    public enum XlCutCopyMode { xlCopy = 1, xlCut = 2 }

    public delegate void AppEvents_WorkbookActivateEventHandler(Workbook Wb);
    public delegate void AppEvents_WorkbookNewSheetEventHandler(Workbook Wb, object Sh);

    public interface Application
    {
        Workbooks Workbooks { get; }
        Workbook ActiveWorkbook { get; }
        object ActiveSheet { get; }
        Range ActiveCell { get; }
        object Selection { get; }
        Windows Windows { get; }
        int Hwnd { get; }
        bool Interactive { get; set; }
        bool DisplayAlerts { get; set; }
        bool ScreenUpdating { get; set; }
        XlCutCopyMode CutCopyMode { get; set; }
        Range Range(object Cell1, object Cell2 = null);
        Range Intersect(Range Arg1, Range Arg2);
        object InputBox(string Prompt, object Title = null, object Default = null, object Left = null, object Top = null,
            object HelpFile = null, object HelpContextID = null, object Type = null);
        void Quit();
        event AppEvents_WorkbookActivateEventHandler WorkbookActivate;
        event AppEvents_WorkbookNewSheetEventHandler WorkbookNewSheet;
    }

    [ProgId("Excel.Application")]
    public class ApplicationClass : Application
    {
        private Control _window;
        internal Range Clipboard;

        public ApplicationClass() => Workbooks = new Workbooks(this);

        public Workbooks Workbooks { get; }
        public Workbook ActiveWorkbook { get; private set; }
        public object ActiveSheet => ActiveWorkbook?.ActiveSheet;
        public object Selection => (ActiveSheet as Worksheet)?.Selection;
        public Range ActiveCell => (ActiveSheet as Worksheet)?.Selection.Cells[1, 1];
        public Windows Windows => new Windows(Workbooks.List.Select(b => b.Window).OrderBy(w => w.Workbook != ActiveWorkbook));
        public bool Interactive { get; set; } = true;
        public bool DisplayAlerts { get; set; } = true;
        public bool ScreenUpdating { get; set; } = true;

        public XlCutCopyMode CutCopyMode
        {
            // Reports xlCopy whenever a range is held, and setting any nonzero value is ignored;
            // only 0 clears it, as False does in Excel.
            get => Clipboard == null ? 0 : XlCutCopyMode.xlCopy;
            set { if (value == 0) Clipboard = null; }
        }

        /// <summary>
        /// Excel's main window: a real (hidden) window, so dialogs and message boxes can be shown over it. It is a plain
        /// control, not a form, so that Mono makes no owned forms of them (which fail when finalized at exit).
        /// </summary>
        public int Hwnd
        {
            get
            {
                if (_window == null) _window = new Control("Microsoft Excel");
                return _window.Handle.ToInt32();
            }
        }

        public Range Range(object Cell1, object Cell2 = null) =>
            Cell1 is string address && Cell2 == null
                ? Address.Resolve(address, ActiveWorkbook, ActiveSheet as Worksheet)
                : ((Worksheet)ActiveSheet).Range(Cell1, Cell2);

        public Range Intersect(Range Arg1, Range Arg2)
        {
            if (Arg1.Worksheet != Arg2.Worksheet) return null;
            int r1 = Math.Max(Arg1.R1, Arg2.R1), c1 = Math.Max(Arg1.C1, Arg2.C1);
            int r2 = Math.Min(Arg1.R2, Arg2.R2), c2 = Math.Min(Arg1.C2, Arg2.C2);
            return r1 <= r2 && c1 <= c2 ? new Range(Arg1.Worksheet, r1, c1, r2, c2) : null;
        }

        /// <summary>
        /// The user confirms the box as it opens: Type 8 (a range) gives the range written in Default, or the current
        /// selection when Default is empty; other types give Default.
        /// </summary>
        public object InputBox(string Prompt, object Title = null, object Default = null, object Left = null, object Top = null,
            object HelpFile = null, object HelpContextID = null, object Type = null)
        {
            if (Type == null || Convert.ToInt32(Type) != 8) return Default ?? "";
            if (Default is Range range) return range;
            var text = Default as string;
            return string.IsNullOrEmpty(text) ? Selection : Range(text);
        }

        public void Quit()
        {
            // Closes every book without saving and without asking, whatever DisplayAlerts is,
            // while Excel asks about changed books when alerts are on.
            foreach (var book in Workbooks.List.ToList()) book.Close(false);
        }

        public event AppEvents_WorkbookActivateEventHandler WorkbookActivate;
        public event AppEvents_WorkbookNewSheetEventHandler WorkbookNewSheet;

        internal void OnNewSheet(Workbook book, Worksheet sheet) => WorkbookNewSheet?.Invoke(book, sheet);

        internal void Activate(Workbook book)
        {
            if (book == ActiveWorkbook) return;
            ActiveWorkbook = book;
            if (book != null) WorkbookActivate?.Invoke(book);
        }

        internal void Closed(Workbook book)
        {
            if (Clipboard?.Worksheet.Parent == book) Clipboard = null;
            if (book == ActiveWorkbook) { ActiveWorkbook = null; Activate(Workbooks.List.LastOrDefault()); }
        }
    }

    public class Workbooks : IEnumerable
    {
        private readonly ApplicationClass _app;
        internal readonly List<Workbook> List = new List<Workbook>();
        private int _newBooks;

        internal Workbooks(ApplicationClass app) => _app = app;

        public int Count => List.Count;

        /// <summary>
        /// A name that is not open throws InvalidOperationException from First, where Excel throws
        /// a COMException.
        /// </summary>
        public Workbook this[object Index] =>
            Index is string name ? List.First(b => string.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase))
                                 : List[Convert.ToInt32(Index) - 1];

        /// <summary>
        /// Template is ignored and the book always gets the one sheet Sheet1, where Excel builds
        /// the book from the template.
        /// </summary>
        public Workbook Add(object Template = null) => NewBook(true);

        internal Workbook NewBook(bool withSheet)
        {
            var book = new Workbook(_app, "Book" + ++_newBooks);
            if (withSheet) book.ActiveWorksheet = book.Worksheets.AddSheet("Sheet1", 0);
            List.Add(book);
            _app.Activate(book);
            return book;
        }

        /// <summary>Opens a workbook file saved by this stand-in (see Workbook.SaveAs).</summary>
        public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null, object Format = null,
            object Password = null)
        {
            // UpdateLinks, ReadOnly, Format and Password are ignored, where Excel applies them.
            var book = Workbook.Load(_app, Filename);
            List.Add(book);
            _app.Activate(book);
            return book;
        }

        public IEnumerator GetEnumerator() => List.ToList().GetEnumerator();
    }

    /// <summary>A workbook's window; its handle is Excel's main window.</summary>
    public class Window
    {
        internal Window(Workbook book) => Workbook = book;
        internal Workbook Workbook { get; }
        public XlWindowState WindowState { get; set; } = XlWindowState.xlMaximized;
        public int Hwnd => ((ApplicationClass)Workbook.Application).Hwnd;
    }

    public class Windows : IEnumerable
    {
        private readonly List<Window> _windows;
        internal Windows(IEnumerable<Window> windows) => _windows = windows.ToList();
        public int Count => _windows.Count;
        public Window this[object Index] => _windows[Convert.ToInt32(Index) - 1];
        public IEnumerator GetEnumerator() => _windows.GetEnumerator();
    }
}
