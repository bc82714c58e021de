// Stands in for the Crystal Reports print engine behind CrystalDecisions and CRAXDRT: a report file with its data tables, formula fields and comments, exported and printed as plain text.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;

namespace CrystalStandIn
{
    internal sealed class ReportTable
    {
        /// <summary>The database driver of dBase files, which the program's client reports read.</summary>
        public const string DbaseDriver = "crdb_p2bxbse.dll";

        public string Location = "";
        public string Driver = DbaseDriver;
        public readonly List<string> Fields = new List<string>();
    }

    internal sealed class ReportFormula
    {
        public string Name = "";
        public string Text = "";
    }

    internal enum ExportKind { Report, Text, RichText, Html, Pdf, Excel }

    /// <summary>
    /// A report definition. The stand-in keeps it as XML; a file it cannot read as such (a real .rpt) is taken as a
    /// report over one dBase table whose location is not yet set.
    /// </summary>
    internal sealed class ReportFile
    {
        private static readonly Encoding Latin1 = Encoding.GetEncoding(28591);

        public string FileName = "";
        public string Comments = "";
        public readonly List<ReportTable> Tables = new List<ReportTable>();
        public readonly List<ReportFormula> Formulas = new List<ReportFormula>();

        public static ReportFile Load(string path)
        {
            ReportFile report = new ReportFile { FileName = Path.GetFullPath(path) };
            XElement root = null;
            try
            {
                root = XElement.Parse(File.ReadAllText(path));
            }
            catch (XmlException)
            {
            }
            if (root == null || root.Name != "Report")
            {
                report.Tables.Add(new ReportTable());
                return report;
            }
            report.Comments = (string)root.Element("Comments") ?? "";
            foreach (XElement table in root.Elements("Table"))
            {
                ReportTable item = new ReportTable { Location = (string)table.Attribute("Location") ?? "", Driver = (string)table.Attribute("Driver") ?? ReportTable.DbaseDriver };
                item.Fields.AddRange(table.Elements("Field").Select(field => (string)field.Attribute("Name")));
                report.Tables.Add(item);
            }
            foreach (XElement formula in root.Elements("Formula"))
                report.Formulas.Add(new ReportFormula { Name = (string)formula.Attribute("Name") ?? "", Text = formula.Value });
            return report;
        }

        public void Save(string path)
        {
            new XElement("Report",
                new XElement("Comments", Comments),
                Tables.Select(table => new XElement("Table", new XAttribute("Location", table.Location), new XAttribute("Driver", table.Driver),
                    table.Fields.Select(field => new XElement("Field", new XAttribute("Name", field))))),
                Formulas.Select(formula => new XElement("Formula", new XAttribute("Name", formula.Name), formula.Text))).Save(path);
        }

        /// <summary>Reads the field names, widths and live records of a dBase file; False when there is none.</summary>
        public static bool ReadDbf(string path, List<string> names, List<int> widths, List<string[]> rows)
        {
            if (string.IsNullOrEmpty(path) || !File.Exists(path))
                return false;
            byte[] data = File.ReadAllBytes(path);
            if (data.Length < 32)
                return false;
            int count = BitConverter.ToInt32(data, 4), headerLength = BitConverter.ToUInt16(data, 8), recordLength = BitConverter.ToUInt16(data, 10);
            for (int at = 32; at + 32 <= Math.Min(headerLength, data.Length) && data[at] != 0x0D; at += 32)
            {
                names.Add(Latin1.GetString(data, at, 11).TrimEnd('\0', ' '));
                widths.Add(data[at + 16]);
            }
            for (int record = 0; record < count; record++)
            {
                int at = headerLength + record * recordLength;
                if (at + recordLength > data.Length)
                    break;
                if (data[at] == (byte)'*')
                    continue;
                string[] row = new string[names.Count];
                at++;
                for (int field = 0; field < names.Count; at += widths[field], field++)
                    row[field] = Latin1.GetString(data, at, Math.Min(widths[field], data.Length - at)).Trim();
                rows.Add(row);
            }
            return true;
        }

        /// <summary>Field names the definition keeps for a table, or else those of the dBase file it points at.</summary>
        public static List<string> FieldNames(ReportTable table)
        {
            List<string> names = new List<string>(table.Fields);
            if (names.Count == 0)
                ReadDbf(table.Location, names, new List<int>(), new List<string[]>());
            return names;
        }

        /// <summary>What the report holds, line by line: its file, comments, formula values and each table's data.</summary>
        public List<string> Lines()
        {
            List<string> lines = new List<string> { "Report: " + FileName };
            if (Comments.Length > 0)
                lines.Add("Comments: " + Comments);
            lines.AddRange(Formulas.Select(formula => "Formula " + formula.Name + " = " + formula.Text));
            foreach (ReportTable table in Tables)
            {
                lines.Add("");
                lines.Add("Data: " + table.Location);
                List<string> names = new List<string>();
                List<int> widths = new List<int>();
                List<string[]> rows = new List<string[]>();
                if (!ReadDbf(table.Location, names, widths, rows))
                    continue;
                int[] columns = names.Select((name, i) => Math.Max(name.Length, widths[i])).ToArray();
                lines.Add(string.Join(" ", names.Select((name, i) => name.PadRight(columns[i]))).TrimEnd());
                lines.AddRange(rows.Select(row => string.Join(" ", row.Select((value, i) => value.PadRight(columns[i]))).TrimEnd()));
            }
            return lines;
        }

        public void Export(ExportKind kind, string path)
        {
            List<string> lines = Lines();
            switch (kind)
            {
                case ExportKind.Report:
                    Save(path);
                    break;
                case ExportKind.RichText:
                    File.WriteAllText(path, @"{\rtf1\ansi{\fonttbl{\f0\fmodern Courier New;}}\f0\fs18 " + string.Concat(lines.Select(line =>
                        string.Concat(line.Select(c => c == '\\' || c == '{' || c == '}' ? "\\" + c : c > 127 ? "\\u" + (short)c + "?" : c.ToString())) + "\\par\n")) + "}", Latin1);
                    break;
                case ExportKind.Html:
                    File.WriteAllText(path, "<html><body><pre>" + System.Net.WebUtility.HtmlEncode(string.Join("\n", lines)) + "</pre></body></html>", Encoding.UTF8);
                    break;
                case ExportKind.Pdf:
                    WritePdf(path, lines);
                    break;
                // An Excel export also lands here as plain text lines, while Crystal Reports
                // writes an Excel workbook for that format.
                default:
                    File.WriteAllLines(path, lines);
                    break;
            }
        }

        /// <summary>A PDF of Courier text, 60 lines to a letter page.</summary>
        private static void WritePdf(string path, List<string> lines)
        {
            const int perPage = 60;
            int pages = Math.Max(1, (lines.Count + perPage - 1) / perPage);
            List<string> objects = new List<string>
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [" + string.Join(" ", Enumerable.Range(0, pages).Select(i => (4 + 2 * i) + " 0 R")) + "] /Count " + pages + " >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>"
            };
            for (int page = 0; page < pages; page++)
            {
                StringBuilder content = new StringBuilder("BT /F1 9 Tf 11 TL 36 756 Td\n");
                foreach (string line in lines.Skip(page * perPage).Take(perPage))
                    content.Append('(').Append(string.Concat(line.Select(c => c == '\\' || c == '(' || c == ')' ? "\\" + c : c > 255 ? "?" : c.ToString()))).Append(") '\n");
                content.Append("ET");
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (5 + 2 * page) + " 0 R >>");
                objects.Add("<< /Length " + content.Length + " >>\nstream\n" + content + "\nendstream");
            }
            StringBuilder pdf = new StringBuilder("%PDF-1.4\n");
            List<int> offsets = new List<int>();
            for (int i = 0; i < objects.Count; i++)
            {
                offsets.Add(pdf.Length);
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objects[i]).Append("\nendobj\n");
            }
            int xref = pdf.Length;
            pdf.Append("xref\n0 ").Append(objects.Count + 1).Append("\n0000000000 65535 f \n");
            foreach (int offset in offsets)
                pdf.Append(offset.ToString("D10")).Append(" 00000 n \n");
            pdf.Append("trailer\n<< /Size ").Append(objects.Count + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            File.WriteAllBytes(path, Latin1.GetBytes(pdf.ToString()));
        }

        public void Print(string printer, int copies, bool collate, bool landscape)
        {
            List<string> lines = Lines();
            int next = 0;
            using (PrintDocument document = new PrintDocument())
            using (Font font = new Font(FontFamily.GenericMonospace, 9f))
            {
                document.DocumentName = FileName;
                if (!string.IsNullOrEmpty(printer))
                    document.PrinterSettings.PrinterName = printer;
                document.PrinterSettings.Copies = (short)Math.Max(1, copies);
                document.PrinterSettings.Collate = collate;
                document.DefaultPageSettings.Landscape = landscape;
                document.PrintPage += (sender, e) =>
                {
                    float y = e.MarginBounds.Top, height = font.GetHeight(e.Graphics);
                    for (; next < lines.Count && y + height <= e.MarginBounds.Bottom; y += height)
                        e.Graphics.DrawString(lines[next++], font, Brushes.Black, e.MarginBounds.Left, y);
                    e.HasMorePages = next < lines.Count;
                };
                document.Print();
            }
        }

        /// <summary>The export dialog: asks for a file and takes the format from the type picked.</summary>
        public static bool AskExport(IWin32Window owner, out ExportKind kind, out string path)
        {
            using (SaveFileDialog dialog = new SaveFileDialog())
            {
                dialog.Filter = "Crystal Reports (*.rpt)|*.rpt|Text (*.txt)|*.txt|Rich Text Format (*.rtf)|*.rtf|HTML (*.htm)|*.htm|Adobe Acrobat (*.pdf)|*.pdf|Microsoft Excel (*.xls)|*.xls";
                dialog.FilterIndex = 5;
                bool chosen = dialog.ShowDialog(owner) == DialogResult.OK;
                kind = (ExportKind)(dialog.FilterIndex - 1);
                path = dialog.FileName;
                return chosen;
            }
        }

        /// <summary>The print dialog; False when cancelled.</summary>
        public static bool AskPrinter(IWin32Window owner, out PrinterSettings settings)
        {
            using (PrintDialog dialog = new PrintDialog { PrinterSettings = new PrinterSettings(), UseEXDialog = true })
            {
                settings = dialog.PrinterSettings;
                return dialog.ShowDialog(owner) == DialogResult.OK;
            }
        }
    }
}
