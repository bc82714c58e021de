// Stands in for CrystalDecisions.Windows.Forms (the Crystal Reports for .NET viewer): shows what the report holds as plain text.
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;
using CrystalStandIn;

namespace CrystalDecisions.Windows.Forms
{
    public enum ToolPanelViewType
    {
        None = 0
    }

    public class CrystalReportViewer : UserControl
    {
        private readonly Label page = new Label { AutoSize = true, Font = new Font(FontFamily.GenericMonospace, 9f) };
        private object reportSource;

        public CrystalReportViewer()
        {
            AutoScroll = true;
            BackColor = Color.White;
            Controls.Add(page);
        }

        public int ActiveViewIndex { get; set; }
        public ToolPanelViewType ToolPanelView { get; set; }
        public bool DisplayBackgroundEdge { get; set; }
        public bool DisplayToolbar { get; set; }
        public bool EnableDrillDown { get; set; }
        public bool EnableRefresh { get; set; }
        public bool ShowCloseButton { get; set; }
        public bool ShowExportButton { get; set; }
        public bool ShowParameterPanelButton { get; set; }
        public bool ShowRefreshButton { get; set; }

        public object ReportSource
        {
            get { return reportSource; }
            set
            {
                reportSource = value;
                // Unlike the real viewer, which renders the formatted report pages, this stub
                // shows only the source's ToString text in a monospace label.
                page.Text = value == null ? "" : value.ToString();
            }
        }

        public override void Refresh()
        {
            ReportSource = reportSource;
            base.Refresh();
        }

        /// <summary>1 fits the page width and 2 the whole page; other levels are percentages.</summary>
        public void Zoom(int zoomLevel)
        {
            // Levels 1 and 2 here only keep the 9-point font, where the real viewer fits the page
            // width or the whole page.
            page.Font = new Font(FontFamily.GenericMonospace, zoomLevel > 2 ? 9f * zoomLevel / 100 : 9f);
        }

        public void PrintReport()
        {
            ReportDocument report = reportSource as ReportDocument;
            PrinterSettings settings;
            if (report != null && ReportFile.AskPrinter(this, out settings))
            {
                report.PrintOptions.PrinterName = settings.PrinterName;
                report.PrintToPrinter(settings.Copies, settings.Collate, 0, 0);
            }
        }

        public void ExportReport()
        {
            ReportDocument report = reportSource as ReportDocument;
            ExportKind kind;
            string path;
            if (report != null && ReportFile.AskExport(this, out kind, out path))
                report.File.Export(kind, path);
        }
    }
}
