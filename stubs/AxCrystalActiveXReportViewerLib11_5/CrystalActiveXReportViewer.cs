// Stands in for the Crystal Reports 11.5 ActiveX viewer control (CrystalActiveXReportViewerLib11_5): shows what the report holds as plain text.
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace CrystalActiveXReportViewerLib11_5
{
    /// <summary>The control AxCrystalActiveXReportViewer hosts, found by its clsid.</summary>
    [Guid(Clsid)]
    public class CrystalActiveXReportViewer : Panel
    {
        public const string Clsid = "316dfeae-e30f-4ea7-983a-4eeb6e8193ba";

        private readonly Label page = new Label { AutoSize = true, Font = new Font(FontFamily.GenericMonospace, 9f) };

        public CrystalActiveXReportViewer()
        {
            AutoScroll = true;
            BackColor = Color.White;
            Controls.Add(page);
        }

        /// <summary>Raised once the report given is shown.</summary>
        public event EventHandler DownloadFinished;

        public object ReportSource { get; set; }

        public void ViewReport()
        {
            page.Text = ReportSource == null ? "" : ReportSource.ToString();
            DownloadFinished?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>1 fits the page width and 2 the whole page; other levels are percentages.</summary>
        public void Zoom(short ZoomLevel)
        {
            page.Font = new Font(FontFamily.GenericMonospace, ZoomLevel > 2 ? 9f * ZoomLevel / 100 : 9f);
        }

        public void PrintReport()
        {
            (ReportSource as CRAXDRT.Report)?.PrintOut(true);
        }
    }
}
