// Stands in for AxCrystalActiveXReportViewerLib11_5, the Windows Forms wrapper of the Crystal Reports 11.5 ActiveX viewer: hosts the stand-in viewer control.
using System;
using CrystalActiveXReportViewerLib11_5;

namespace AxCrystalActiveXReportViewerLib11_5
{
    public class _ICRViewerEvents_DownloadFinishedEvent
    {
    }

    public delegate void _ICRViewerEvents_DownloadFinishedEventHandler(object sender, _ICRViewerEvents_DownloadFinishedEvent e);

    public class AxCrystalActiveXReportViewer : AxHostStandIn.AxHost
    {
        private CrystalActiveXReportViewer ocx;

        public AxCrystalActiveXReportViewer() : base(CrystalActiveXReportViewer.Clsid)
        {
        }

        public event _ICRViewerEvents_DownloadFinishedEventHandler DownloadFinished;

        /// <summary>The placeholder has no help button, so this is never raised.</summary>
        public event EventHandler HelpButtonClicked
        {
            add { }
            remove { }
        }

        private CrystalActiveXReportViewer Ocx
        {
            get
            {
                // Creates the viewer control on first use, whereas the generated ActiveX wrapper
                // throws InvalidActiveXStateException while its control has not yet been created.
                GetOcx();
                return ocx;
            }
        }

        public object ReportSource
        {
            get { return Ocx.ReportSource; }
            set { Ocx.ReportSource = value; }
        }

        /// <summary>
        /// These display and enable settings stay on the wrapper and never reach the viewer
        /// control; the real wrapper passes each one on to it.
        /// </summary>
        public bool DisplayBackgroundEdge { get; set; }
        public bool DisplayBorder { get; set; }
        public bool DisplayGroupTree { get; set; }
        public bool DisplayTabs { get; set; }
        public bool DisplayToolbar { get; set; }
        public bool EnableAnimationCtrl { get; set; }
        public bool EnableCloseButton { get; set; }
        public bool EnableDrillDown { get; set; }
        public bool EnableExportButton { get; set; }
        public bool EnableHelpButton { get; set; }
        public bool EnableNavigationControls { get; set; }
        public bool EnablePopupMenu { get; set; }
        public bool EnablePrintButton { get; set; }
        public bool EnableProgressControl { get; set; }
        public bool EnableRefreshButton { get; set; }
        public bool EnableSearchControl { get; set; }
        public bool EnableSearchExpertButton { get; set; }
        public bool EnableSelectExpertButton { get; set; }
        public bool EnableStopButton { get; set; }

        public void ViewReport()
        {
            Ocx.ViewReport();
        }

        public void Zoom(short ZoomLevel)
        {
            Ocx.Zoom(ZoomLevel);
        }

        public void PrintReport()
        {
            Ocx.PrintReport();
        }

        protected override void AttachInterfaces()
        {
            ocx = (CrystalActiveXReportViewer)GetOcx();
        }

        protected override void CreateSink()
        {
            ocx.DownloadFinished += OnDownloadFinished;
        }

        protected override void DetachSink()
        {
            ocx.DownloadFinished -= OnDownloadFinished;
        }

        private void OnDownloadFinished(object sender, EventArgs e)
        {
            DownloadFinished?.Invoke(this, new _ICRViewerEvents_DownloadFinishedEvent());
        }
    }
}
