// Stands in for CrystalDecisions.CrystalReports.Engine (Crystal Reports for .NET): the report document and its tables, formula fields, summary and print options.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using CrystalDecisions.Shared;
using CrystalStandIn;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : IDisposable
    {
        internal ReportFile File = new ReportFile();
        private readonly ExportOptions exportOptions = new ExportOptions();
        private readonly PrintOptions printOptions = new PrintOptions();

        public Database Database => new Database(File);
        public DataDefinition DataDefinition => new DataDefinition(File);
        public SummaryInfo SummaryInfo => new SummaryInfo(File);
        public ExportOptions ExportOptions => exportOptions;
        public PrintOptions PrintOptions => printOptions;

        /// <summary>The stand-in's reports hold no subreports.</summary>
        public Subreports Subreports => new Subreports();

        public void Load(string filename)
        {
            File = ReportFile.Load(filename);
        }

        /// <summary>
        /// The open method is ignored here, while Crystal Reports uses it to choose between opening
        /// the file itself and opening a temporary copy.
        /// </summary>
        public void Load(string filename, OpenReportMethod openMethod)
        {
            Load(filename);
        }

        public void SaveAs(string filename)
        {
            File.Save(filename);
        }

        public void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            File.Export(Kind(formatType), fileName);
        }

        /// <summary>
        /// The start and end page numbers are ignored here, so every page is printed, while Crystal
        /// Reports prints only that range.
        /// </summary>
        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            File.Print(printOptions.PrinterName, nCopies, collated, printOptions.PaperOrientation == PaperOrientation.Landscape);
        }

        public void Close()
        {
            File = new ReportFile();
        }

        public void Dispose()
        {
            Close();
        }

        /// <summary>What the report holds, as the viewer shows it.</summary>
        public override string ToString()
        {
            return string.Join(Environment.NewLine, File.Lines());
        }

        internal static ExportKind Kind(ExportFormatType formatType)
        {
            switch (formatType)
            {
                case ExportFormatType.CrystalReport: return ExportKind.Report;
                case ExportFormatType.RichText: return ExportKind.RichText;
                case ExportFormatType.HTML32:
                case ExportFormatType.HTML40: return ExportKind.Html;
                case ExportFormatType.PortableDocFormat: return ExportKind.Pdf;
                case ExportFormatType.Excel:
                case ExportFormatType.ExcelRecord: return ExportKind.Excel;
                // Formats with no case above, such as Word, come out here as plain text, while
                // Crystal Reports writes each of them in its own format.
                default: return ExportKind.Text;
            }
        }
    }

    public class Subreports : IEnumerable<ReportDocument>
    {
        public IEnumerator<ReportDocument> GetEnumerator()
        {
            return Enumerable.Empty<ReportDocument>().GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class Database
    {
        internal Database(ReportFile file)
        {
            Tables = new Tables(file.Tables.Select(table => new Table(table)).ToList());
        }

        public Tables Tables { get; }
    }

    public class Tables : IEnumerable<Table>
    {
        private readonly List<Table> tables;

        internal Tables(List<Table> tables)
        {
            this.tables = tables;
        }

        public int Count => tables.Count;

        public Table this[int index] => tables[index];

        public IEnumerator<Table> GetEnumerator()
        {
            return tables.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class Table
    {
        private readonly ReportTable table;

        internal Table(ReportTable table)
        {
            this.table = table;
        }

        /// <summary>The data file the table reads.</summary>
        public string Location
        {
            get { return table.Location; }
            set { table.Location = value ?? ""; }
        }
    }

    public class DataDefinition
    {
        internal DataDefinition(ReportFile file)
        {
            FormulaFields = new FormulaFieldDefinitions(file.Formulas.Select(formula => new FormulaFieldDefinition(formula)).ToList());
        }

        public FormulaFieldDefinitions FormulaFields { get; }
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

        public string Name => formula.Name;

        public string Text
        {
            get { return formula.Text; }
            set { formula.Text = value ?? ""; }
        }
    }

    public class SummaryInfo
    {
        private readonly ReportFile file;

        internal SummaryInfo(ReportFile file)
        {
            this.file = file;
        }

        public string ReportComments
        {
            get { return file.Comments; }
            set { file.Comments = value ?? ""; }
        }
    }

    public class PrintOptions
    {
        public PaperOrientation PaperOrientation { get; set; }
        public PaperSize PaperSize { get; set; }
        public PaperSource PaperSource { get; set; }

        /// <summary>The printer the report goes to; empty for the default printer.</summary>
        public string PrinterName { get; set; } = "";
    }
}
