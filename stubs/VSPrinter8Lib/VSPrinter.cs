// Stands in for VSPrinter8Lib (the VSPrinter 8 ActiveX print-preview control): lays paragraphs out on pages, previews, saves, loads and prints them.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace VSPrinter8Lib
{
    public enum OrientationSettings
    {
        orPortrait = 0,
        orLandscape = 1
    }

    /// <summary>Paper sizes by their Windows numbers; others are laid out as letter.</summary>
    public enum PaperSizeSettings
    {
        pprLetter = 1,
        pprLegal = 5,
        pprA4 = 9
    }

    public enum ZoomModeSettings
    {
        zmPercentage = 0,
        zmThumbnail = 1,
        zmTwoPages = 2,
        zmWholePage = 3,
        zmPageWidth = 4
    }

    public enum PrinterErrorSettings
    {
        vpeNone = 0,
        vpeCantPrint = 1
    }

    /// <summary>
    /// The control AxVSPrinter hosts, found by its clsid. Measures are in twips; a paragraph is one line, and a
    /// page that is full starts the next one.
    /// </summary>
    [Guid(Clsid)]
    public class VSPrinter : Control
    {
        public const string Clsid = "5e3f004f-5304-472a-a08e-541a4de385cb";

        private readonly List<List<string>> pages = new List<List<string>>();
        private bool open;
        private int previewPage = 1;
        private short zoom = 100;
        private ZoomModeSettings zoomMode = ZoomModeSettings.zmWholePage;
        private OrientationSettings orientation;

        public VSPrinter()
        {
            DoubleBuffered = true;
            BackColor = SystemColors.AppWorkspace;
            SetStyle(ControlStyles.Selectable | ControlStyles.ResizeRedraw, true);
        }

        public event EventHandler AfterUserPage;
        public event EventHandler EndDocEvent;
        public event EventHandler EndPage;
        public event EventHandler ErrorEvent;

        public PaperSizeSettings PaperSize { get; set; } = PaperSizeSettings.pprLetter;
        public double MarginLeft { get; set; } = 1440;
        public double MarginRight { get; set; } = 1440;
        public double MarginTop { get; set; } = 1440;
        public double MarginBottom { get; set; } = 1440;

        /// <summary>Line spacing in percent of the font's line height.</summary>
        public short LineSpacing { get; set; } = 100;

        public PrinterErrorSettings Error { get; private set; }

        public OrientationSettings Orientation
        {
            get { return orientation; }
            set { orientation = value; Invalidate(); }
        }

        public short Zoom
        {
            get { return zoom; }
            set { zoom = value; Invalidate(); }
        }

        public ZoomModeSettings ZoomMode
        {
            get { return zoomMode; }
            set { zoomMode = value; Invalidate(); }
        }

        public double PageWidth => orientation == OrientationSettings.orLandscape ? PaperHeight : PaperWidth;
        public double PageHeight => orientation == OrientationSettings.orLandscape ? PaperWidth : PaperHeight;
        private double PaperWidth => PaperSize == PaperSizeSettings.pprA4 ? 11906 : 12240;
        private double PaperHeight => PaperSize == PaperSizeSettings.pprA4 ? 16838 : PaperSize == PaperSizeSettings.pprLegal ? 20160 : 15840;

        public int PageCount => pages.Count;

        /// <summary>Pages shown at once in the preview.</summary>
        public int PreviewPages => zoomMode == ZoomModeSettings.zmTwoPages ? 2 : 1;

        public int PreviewPage
        {
            get { return previewPage; }
            set { previewPage = Math.Max(1, Math.Min(value, pages.Count)); Invalidate(); }
        }

        /// <summary>Adds a line of text to the document.</summary>
        public string Paragraph
        {
            set
            {
                if (!open)
                    StartDoc();
                if (pages[pages.Count - 1].Count >= Math.Max(1, (int)((PageHeight - MarginTop - MarginBottom) / LineHeight())))
                    NewPage();
                pages[pages.Count - 1].Add(value ?? "");
            }
        }

        public void StartDoc()
        {
            pages.Clear();
            pages.Add(new List<string>());
            open = true;
            previewPage = 1;
        }

        public void NewPage()
        {
            if (!open)
                StartDoc();
            EndPage?.Invoke(this, EventArgs.Empty);
            pages.Add(new List<string>());
        }

        public void EndDoc()
        {
            if (!open)
                return;
            open = false;
            EndPage?.Invoke(this, EventArgs.Empty);
            EndDocEvent?.Invoke(this, EventArgs.Empty);
            Invalidate();
        }

        public void Clear()
        {
            pages.Clear();
            open = false;
            previewPage = 1;
            Invalidate();
        }

        /// <summary>Writes the document's lines, a form feed line between pages.</summary>
        public void SaveDoc(string FileName)
        {
            // The file is plain text, which this stub's LoadDoc splits back into pages at the form
            // feed lines; the VSPrinter control saves its pages in its own document format, not as
            // text.
            File.WriteAllLines(FileName, pages.SelectMany((page, i) => i == 0 ? page : new[] { "\f" }.Concat(page)));
        }

        public void LoadDoc(string FileName, bool Append)
        {
            if (!Append)
                pages.Clear();
            pages.Add(new List<string>());
            foreach (string line in File.ReadAllLines(FileName))
            {
                if (line == "\f")
                    pages.Add(new List<string>());
                else
                    pages[pages.Count - 1].Add(line);
            }
            Invalidate();
        }

        /// <summary>Text width in twips in the current font.</summary>
        public double TextWidth(string text)
        {
            using (Bitmap bitmap = new Bitmap(1, 1))
            using (Graphics graphics = Graphics.FromImage(bitmap))
            using (StringFormat format = (StringFormat)StringFormat.GenericTypographic.Clone())
            {
                graphics.PageUnit = GraphicsUnit.Point;
                format.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;
                return graphics.MeasureString(text ?? "", Font, new PointF(0, 0), format).Width * 20;
            }
        }

        /// <summary>Text height in twips: its lines at the current line spacing.</summary>
        public double TextHeight(string text)
        {
            return ((text ?? "").Split('\n').Length) * LineHeight();
        }

        private double LineHeight()
        {
            return Font.GetHeight(1440f) * LineSpacing / 100.0;
        }

        /// <summary>Prints the pages asked for (all by default), after the print dialog when showDialog is set.</summary>
        public void PrintDoc(bool showDialog = false, object fromPage = null, object toPage = null)
        {
            try
            {
                using (PrintDocument document = new PrintDocument())
                {
                    int first = fromPage == null ? 1 : Convert.ToInt32(fromPage), last = toPage == null ? pages.Count : Convert.ToInt32(toPage);
                    if (showDialog)
                    {
                        using (PrintDialog dialog = new PrintDialog { Document = document, AllowSomePages = true, UseEXDialog = true })
                        {
                            dialog.PrinterSettings.MinimumPage = 1;
                            dialog.PrinterSettings.MaximumPage = pages.Count;
                            dialog.PrinterSettings.FromPage = first;
                            dialog.PrinterSettings.ToPage = last;
                            if (dialog.ShowDialog(this) != DialogResult.OK)
                                return;
                            if (dialog.PrinterSettings.PrintRange == PrintRange.SomePages)
                            {
                                first = dialog.PrinterSettings.FromPage;
                                last = dialog.PrinterSettings.ToPage;
                            }
                        }
                    }
                    // Only the orientation is passed to the printer, so pages print on the
                    // printer's default paper whatever PaperSize says; the VSPrinter control sets
                    // the printer's paper from PaperSize.
                    document.DefaultPageSettings.Landscape = orientation == OrientationSettings.orLandscape;
                    int next = Math.Max(1, first) - 1;
                    last = Math.Min(last, pages.Count);
                    document.PrintPage += (sender, e) =>
                    {
                        e.Graphics.PageUnit = GraphicsUnit.Point;
                        float y = (float)MarginTop / 20, height = (float)LineHeight() / 20;
                        foreach (string line in pages[next])
                        {
                            e.Graphics.DrawString(line, Font, Brushes.Black, (float)MarginLeft / 20, y);
                            y += height;
                        }
                        e.HasMorePages = ++next < last;
                    };
                    if (next < last)
                        document.Print();
                }
            }
            catch (Exception)
            {
                Error = PrinterErrorSettings.vpeCantPrint;
                ErrorEvent?.Invoke(this, EventArgs.Empty);
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            base.OnMouseDown(e);
        }

        /// <summary>Page Up and Page Down turn the preview's pages.</summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            int page = previewPage + (e.KeyCode == Keys.Next ? 1 : e.KeyCode == Keys.Prior ? -1 : 0);
            if (page != previewPage && page >= 1 && page <= pages.Count)
            {
                PreviewPage = page;
                AfterUserPage?.Invoke(this, EventArgs.Empty);
            }
            base.OnKeyDown(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            float fitWidth = (ClientSize.Width - 16) / (float)PageWidth, fitPage = Math.Min(fitWidth, (ClientSize.Height - 16) / (float)PageHeight), scale;
            switch (zoomMode)
            {
                case ZoomModeSettings.zmPercentage: scale = zoom / 100f * e.Graphics.DpiX / 1440f; break;
                case ZoomModeSettings.zmThumbnail: scale = fitPage / 4; break;
                case ZoomModeSettings.zmTwoPages: scale = Math.Min((ClientSize.Width - 24) / 2f / (float)PageWidth, (ClientSize.Height - 16) / (float)PageHeight); break;
                case ZoomModeSettings.zmPageWidth: scale = fitWidth; break;
                default: scale = fitPage; break;
            }
            scale = Math.Max(scale, 0.005f);
            using (Font font = new Font(Font.FontFamily, Math.Max(1f, Font.SizeInPoints * 20 * scale), Font.Style, GraphicsUnit.Pixel))
            {
                for (int shown = 0; shown < PreviewPages && previewPage - 1 + shown < pages.Count; shown++)
                {
                    RectangleF sheet = new RectangleF(8 + shown * ((float)PageWidth * scale + 8), 8, (float)PageWidth * scale, (float)PageHeight * scale);
                    e.Graphics.FillRectangle(Brushes.White, sheet);
                    e.Graphics.DrawRectangle(Pens.Black, sheet.X, sheet.Y, sheet.Width, sheet.Height);
                    float y = sheet.Y + (float)MarginTop * scale;
                    foreach (string line in pages[previewPage - 1 + shown])
                    {
                        e.Graphics.DrawString(line, font, Brushes.Black, sheet.X + (float)MarginLeft * scale, y);
                        y += (float)LineHeight() * scale;
                    }
                }
            }
        }
    }
}
