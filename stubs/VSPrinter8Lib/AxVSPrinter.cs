// Stands in for AxVSPrinter8Lib, the Windows Forms wrapper of the VSPrinter 8 ActiveX control: hosts the stand-in VSPrinter control.
using System;
using VSPrinter8Lib;

namespace AxVSPrinter8Lib
{
    public class AxVSPrinter : AxHostStandIn.AxHost
    {
        private VSPrinter ocx;

        public AxVSPrinter() : base(VSPrinter.Clsid)
        {
        }

        public event EventHandler AfterUserPage;
        public event EventHandler EndDocEvent;
        public event EventHandler EndPage;
        public event EventHandler ErrorEvent;

        /// <summary>
        /// Each member calls GetOcx and then uses ocx; a wrapper made by aximp checks ocx instead,
        /// and throws InvalidActiveXStateException while the control is not created.
        /// </summary>
        private VSPrinter Ocx
        {
            get
            {
                GetOcx();
                return ocx;
            }
        }

        public OrientationSettings Orientation
        {
            get { return Ocx.Orientation; }
            set { Ocx.Orientation = value; }
        }

        public PaperSizeSettings PaperSize
        {
            get { return Ocx.PaperSize; }
            set { Ocx.PaperSize = value; }
        }

        public double MarginLeft
        {
            get { return Ocx.MarginLeft; }
            set { Ocx.MarginLeft = value; }
        }

        public double MarginRight
        {
            get { return Ocx.MarginRight; }
            set { Ocx.MarginRight = value; }
        }

        public double MarginTop
        {
            get { return Ocx.MarginTop; }
            set { Ocx.MarginTop = value; }
        }

        public double MarginBottom
        {
            get { return Ocx.MarginBottom; }
            set { Ocx.MarginBottom = value; }
        }

        public short LineSpacing
        {
            get { return Ocx.LineSpacing; }
            set { Ocx.LineSpacing = value; }
        }

        public short Zoom
        {
            get { return Ocx.Zoom; }
            set { Ocx.Zoom = value; }
        }

        public ZoomModeSettings ZoomMode
        {
            get { return Ocx.ZoomMode; }
            set { Ocx.ZoomMode = value; }
        }

        public int PreviewPage
        {
            get { return Ocx.PreviewPage; }
            set { Ocx.PreviewPage = value; }
        }

        public string Paragraph
        {
            set { Ocx.Paragraph = value; }
        }

        public int PreviewPages => Ocx.PreviewPages;
        public int PageCount => Ocx.PageCount;
        public double PageWidth => Ocx.PageWidth;
        public double PageHeight => Ocx.PageHeight;
        public PrinterErrorSettings Error => Ocx.Error;

        public double get_TextWidth(string text)
        {
            return Ocx.TextWidth(text);
        }

        public double get_TextHeight(string text)
        {
            return Ocx.TextHeight(text);
        }

        public void StartDoc()
        {
            Ocx.StartDoc();
        }

        public void NewPage()
        {
            Ocx.NewPage();
        }

        public void EndDoc()
        {
            Ocx.EndDoc();
        }

        public void Clear()
        {
            Ocx.Clear();
        }

        public void SaveDoc(string FileName)
        {
            Ocx.SaveDoc(FileName);
        }

        public void LoadDoc(string FileName, bool Append)
        {
            Ocx.LoadDoc(FileName, Append);
        }

        public void PrintDoc(bool showDialog = false, object fromPage = null, object toPage = null)
        {
            Ocx.PrintDoc(showDialog, fromPage, toPage);
        }

        protected override void AttachInterfaces()
        {
            ocx = (VSPrinter)GetOcx();
        }

        protected override void CreateSink()
        {
            // The control's .NET events are subscribed directly; an aximp wrapper instead connects
            // a sink object to the control's COM connection point.
            ocx.AfterUserPage += OnAfterUserPage;
            ocx.EndDocEvent += OnEndDoc;
            ocx.EndPage += OnEndPage;
            ocx.ErrorEvent += OnError;
        }

        protected override void DetachSink()
        {
            ocx.AfterUserPage -= OnAfterUserPage;
            ocx.EndDocEvent -= OnEndDoc;
            ocx.EndPage -= OnEndPage;
            ocx.ErrorEvent -= OnError;
        }

        private void OnAfterUserPage(object sender, EventArgs e)
        {
            AfterUserPage?.Invoke(this, e);
        }

        private void OnEndDoc(object sender, EventArgs e)
        {
            EndDocEvent?.Invoke(this, e);
        }

        private void OnEndPage(object sender, EventArgs e)
        {
            EndPage?.Invoke(this, e);
        }

        private void OnError(object sender, EventArgs e)
        {
            ErrorEvent?.Invoke(this, e);
        }
    }
}
