// Stands in for CRAXDRT (Crystal Reports ActiveX Designer run-time library 11.5): the application object and the report with its tables, formula fields, export and print settings.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing.Printing;
using System.Linq;
using CrystalStandIn;

namespace CRAXDRT
{
    public enum CROpenReportMethod
    {
        crOpenReportByTempCopy = 1
    }

    public enum CRReportFileFormat
    {
        cr80FileFormat = 2
    }

    public enum CRExportDestinationType
    {
        crEDTDiskFile = 1
    }

    public enum CRExportFormatType
    {
        crEFTCrystalReport = 1,
        crEFTExactRichText = 2,
        crEFTExcel97 = 3,
        crEFTExcelDataOnly = 4,
        crEFTHTML32Standard = 5,
        crEFTHTML40 = 6,
        crEFTPortableDocFormat = 7,
        crEFTText = 8
    }

    public enum CRPaperOrientation
    {
        crDefaultPaperOrientation = 0,
        crPortrait = 1,
        crLandscape = 2
    }

    /// <summary>Paper sizes by their Windows numbers; the stand-in keeps the number it is given.</summary>
    public enum CRPaperSize
    {
    }

    /// <summary>Paper trays by their Windows numbers; the stand-in keeps the number it is given.</summary>
    public enum CRPaperSource
    {
    }

    public class Application
    {
        /// <summary>True: the stand-in runs its exports and prints to the end before returning, so nothing holds it open.</summary>
        public bool CanClose => true;

        /// <summary>Opens the report file; the stand-in reads it whole, so every method leaves the file free.</summary>
        public Report OpenReport(string pFileName, object OpenMethod = null)
        {
            // OpenMethod is ignored, so no temporary copy is opened whatever is asked.
            return new Report(this, ReportFile.Load(pFileName));
        }
    }

    public class ApplicationClass : Application
    {
    }

    public class Report
    {
        private readonly ReportFile file;

        internal Report(Application application, ReportFile file)
        {
            Application = application;
            this.file = file;
        }

        public Application Application { get; }
        public ExportOptions ExportOptions { get; } = new ExportOptions();
        public CRPaperOrientation PaperOrientation { get; set; }
        public CRPaperSize PaperSize { get; set; }
        public CRPaperSource PaperSource { get; set; }

        /// <summary>The printer chosen with SelectPrinter; empty for the default printer.</summary>
        public string PrinterName { get; private set; } = "";

        public Database Database => new Database(file);

        public FormulaFieldDefinitions FormulaFields => new FormulaFieldDefinitions(file.Formulas.Select(formula => new FormulaFieldDefinition(formula)).ToList());

        /// <summary>The stand-in's reports keep no layout sections.</summary>
        public Sections Sections => new Sections();

        /// <summary>The stand-in's reports keep no saved data: they always read their tables.</summary>
        public void DiscardSavedData()
        {
        }

        public void SaveAs(string pFileName, CRReportFileFormat FileFormat)
        {
            file.Save(pFileName);
        }

        public void SelectPrinter(string pDriverName, string pPrinterName, string pPortName)
        {
            // Only the printer name is kept; the driver and port names are ignored.
            PrinterName = pPrinterName ?? "";
        }

        /// <summary>Exports as ExportOptions say, or to the file and format asked for in the export dialog.</summary>
        public void Export(bool promptUser = true)
        {
            ExportKind kind;
            string path;
            if (promptUser)
            {
                if (!ReportFile.AskExport(null, out kind, out path))
                    return;
            }
            else
            {
                // Of ExportOptions, only FormatType and the file names are read. The destination
                // type and the date, number, HTML, PDF and Excel options change nothing, and the
                // export always goes to a file.
                kind = Kind(ExportOptions.FormatType);
                path = kind == ExportKind.Html ? ExportOptions.HTMLFileName : ExportOptions.DiskFileName;
            }
            file.Export(kind, path);
        }

        public void PrintOut(bool promptUser = true)
        {
            string printer = PrinterName;
            int copies = 1;
            bool collate = false;
            if (promptUser)
            {
                PrinterSettings settings;
                if (!ReportFile.AskPrinter(null, out settings))
                    return;
                printer = settings.PrinterName;
                copies = settings.Copies;
                collate = settings.Collate;
            }
            // Paper size and source are not passed to the printer, only whether the orientation is
            // landscape. Without the prompt, one uncollated copy goes to the printer chosen with
            // SelectPrinter, or to the default printer when none was chosen.
            file.Print(printer, copies, collate, PaperOrientation == CRPaperOrientation.crLandscape);
        }

        /// <summary>What the report holds, as the viewer shows it.</summary>
        public override string ToString()
        {
            return string.Join(Environment.NewLine, file.Lines());
        }

        private static ExportKind Kind(CRExportFormatType formatType)
        {
            switch (formatType)
            {
                case CRExportFormatType.crEFTCrystalReport: return ExportKind.Report;
                case CRExportFormatType.crEFTExactRichText: return ExportKind.RichText;
                case CRExportFormatType.crEFTHTML32Standard:
                case CRExportFormatType.crEFTHTML40: return ExportKind.Html;
                case CRExportFormatType.crEFTPortableDocFormat: return ExportKind.Pdf;
                case CRExportFormatType.crEFTExcel97:
                case CRExportFormatType.crEFTExcelDataOnly: return ExportKind.Excel;
                default: return ExportKind.Text;
            }
        }
    }

    public class ExportOptions
    {
        public CRExportDestinationType DestinationType { get; set; }
        public string DiskFileName { get; set; }
        public CRExportFormatType FormatType { get; set; }
        public bool UseReportDateFormat { get; set; }
        public bool UseReportNumberFormat { get; set; }
        public bool HTMLEnableSeparatedPages { get; set; }
        public string HTMLFileName { get; set; }
        public bool HTMLHasPageNavigator { get; set; }
        public bool PDFExportAllPages { get; set; }
        public bool ExcelShowGridlines { get; set; }
        public bool ExcelUseWorksheetFunctions { get; set; }
    }

    public class Database
    {
        private readonly ReportFile file;

        internal Database(ReportFile file)
        {
            this.file = file;
        }

        public DatabaseTables Tables => new DatabaseTables(file.Tables.Select(table => new DatabaseTable(table)).ToList());

        /// <summary>Takes each table's fields anew from its data file.</summary>
        public void Verify()
        {
            foreach (ReportTable table in file.Tables)
            {
                List<string> names = new List<string>();
                if (ReportFile.ReadDbf(table.Location, names, new List<int>(), new List<string[]>()))
                {
                    table.Fields.Clear();
                    table.Fields.AddRange(names);
                }
            }
        }

        public void ConvertDatabaseDriver(string pDllName, bool DoNotVerify)
        {
            foreach (ReportTable table in file.Tables)
                table.Driver = pDllName;
            if (!DoNotVerify)
                Verify();
        }
    }

    /// <summary>The report's tables, counted from 1.</summary>
    public class DatabaseTables : IEnumerable<DatabaseTable>
    {
        private readonly List<DatabaseTable> tables;

        internal DatabaseTables(List<DatabaseTable> tables)
        {
            this.tables = tables;
        }

        public DatabaseTable this[int index] => tables[index - 1];

        public IEnumerator<DatabaseTable> GetEnumerator()
        {
            return tables.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class DatabaseTable
    {
        private readonly ReportTable table;

        internal DatabaseTable(ReportTable table)
        {
            this.table = table;
        }

        public string Location
        {
            get { return table.Location; }
            set { table.Location = value ?? ""; }
        }

        /// <summary>The database driver the table is read with.</summary>
        public string DllName => table.Driver;

        public DatabaseFieldDefinitions Fields => new DatabaseFieldDefinitions(ReportFile.FieldNames(table).Select(name => new DatabaseFieldDefinition(name)).ToList());
    }

    public class DatabaseFieldDefinitions : IEnumerable<DatabaseFieldDefinition>
    {
        private readonly List<DatabaseFieldDefinition> fields;

        internal DatabaseFieldDefinitions(List<DatabaseFieldDefinition> fields)
        {
            this.fields = fields;
        }

        public IEnumerator<DatabaseFieldDefinition> GetEnumerator()
        {
            return fields.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class DatabaseFieldDefinition
    {
        internal DatabaseFieldDefinition(string name)
        {
            DatabaseFieldName = name;
        }

        public string DatabaseFieldName { get; }
    }

    public class FormulaFieldDefinitions : IEnumerable<FormulaFieldDefinition>
    {
        private readonly List<FormulaFieldDefinition> fields;

        internal FormulaFieldDefinitions(List<FormulaFieldDefinition> fields)
        {
            this.fields = fields;
        }

        public IEnumerator<FormulaFieldDefinition> GetEnumerator()
        {
            return fields.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class FormulaFieldDefinition
    {
        private readonly ReportFormula formula;

        internal FormulaFieldDefinition(ReportFormula formula)
        {
            this.formula = formula;
        }

        /// <summary>The formula's own name.</summary>
        public string FormulaFieldName => formula.Name;

        /// <summary>The name as a report refers to it: {@name}.</summary>
        public string Name => "{@" + formula.Name + "}";

        public string Text
        {
            get { return formula.Text; }
            set { formula.Text = value ?? ""; }
        }
    }

    public class Sections : IEnumerable<Section>
    {
        public IEnumerator<Section> GetEnumerator()
        {
            return Enumerable.Empty<Section>().GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class Section
    {
        public IEnumerable ReportObjects { get; } = new List<object>();
        public int Width { get; set; }
    }

    public class TextObject
    {
        public int Left { get; set; }
    }
}
