// Stands in for SEQUEL_Printer.ClassicPrint, the product's separate printer program (a Visual Basic 6 style Printer object): the default printer's page and printable area, and text printed on it.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Runtime.InteropServices;

namespace SEQUEL_Printer
{
    [ProgId("SEQUEL_Printer.ClassicPrint")]
    public class ClassicPrint
    {
        private readonly List<string> lines = new List<string>();

        /// <summary>
        /// The unit of the Scale properties, as in Visual Basic 6: 1 twips, 2 points, 3 pixels, 5 inches, 6
        /// millimetres, 7 centimetres.
        /// </summary>
        public short ScaleMode { get; set; } = 1;

        /// <summary>Device context of the printer; there is none to hand out here.</summary>
        public int hdc => 0;

        /// <summary>Width of the paper in twips.</summary>
        public double Width => Paper().Width * 14.4;

        /// <summary>Height of the paper in twips.</summary>
        public double Height => Paper().Height * 14.4;

        public double ScaleLeft => 0;
        public double ScaleTop => 0;

        /// <summary>Width of the printable area in ScaleMode units.</summary>
        public double ScaleWidth => Printable().Width * 14.4 / TwipsPerUnit();

        /// <summary>Height of the printable area in ScaleMode units.</summary>
        public double ScaleHeight => Printable().Height * 14.4 / TwipsPerUnit();

        /// <summary>Adds a line of text to the page.</summary>
        public void PrintString(string text)
        {
            lines.Add(text ?? "");
        }

        /// <summary>Prints the lines given on the default printer and starts afresh.</summary>
        public void EndDoc()
        {
            int next = 0;
            using (PrintDocument document = new PrintDocument())
            using (Font font = new Font(FontFamily.GenericSansSerif, 10f))
            {
                document.PrintPage += (sender, e) =>
                {
                    float y = e.MarginBounds.Top, height = font.GetHeight(e.Graphics);
                    for (; next < lines.Count && y + height <= e.MarginBounds.Bottom; y += height)
                        e.Graphics.DrawString(lines[next++], font, Brushes.Black, e.MarginBounds.Left, y);
                    e.HasMorePages = next < lines.Count;
                };
                try
                {
                    document.Print();
                }
                finally
                {
                    lines.Clear();
                }
            }
        }

        /// <summary>The paper of the default printer, in hundredths of an inch, turned for landscape.</summary>
        private static SizeF Paper()
        {
            PageSettings page = new PrinterSettings().DefaultPageSettings;
            return page.Landscape ? new SizeF(page.PaperSize.Height, page.PaperSize.Width) : new SizeF(page.PaperSize.Width, page.PaperSize.Height);
        }

        private static SizeF Printable()
        {
            PageSettings page = new PrinterSettings().DefaultPageSettings;
            return page.Landscape ? new SizeF(page.PrintableArea.Height, page.PrintableArea.Width) : page.PrintableArea.Size;
        }

        private double TwipsPerUnit()
        {
            switch (ScaleMode)
            {
                case 2: return 20;
                case 3: return 15;
                case 5: return 1440;
                case 6: return 1440 / 25.4;
                case 7: return 1440 / 2.54;
                default: return 1;
            }
        }
    }
}
