// Stand-in for the OLE font and picture objects (stdole StdFont/StdPicture) that AxHost hands to ActiveX controls.
using System.Drawing;

namespace AxHostStandIn
{
    /// <summary>An OLE font over a System.Drawing.Font: keeps what is set and builds the font back from it.</summary>
    public class OleFont : stdole.IFontDisp
    {
        public OleFont(Font font)
        {
            Name = font.Name;
            Size = (decimal)font.SizeInPoints;
            Bold = font.Bold;
            Italic = font.Italic;
            Underline = font.Underline;
            Strikethrough = font.Strikeout;
            Weight = (short)(font.Bold ? 700 : 400);
            Charset = font.GdiCharSet;
        }

        public string Name { get; set; }
        public decimal Size { get; set; }
        public bool Bold { get; set; }
        public bool Italic { get; set; }
        public bool Underline { get; set; }
        public bool Strikethrough { get; set; }
        public short Weight { get; set; }
        public short Charset { get; set; }

        public Font ToFont()
        {
            FontStyle style = (Bold ? FontStyle.Bold : 0) | (Italic ? FontStyle.Italic : 0)
                | (Underline ? FontStyle.Underline : 0) | (Strikethrough ? FontStyle.Strikeout : 0);
            return new Font(Name, (float)Size, style, GraphicsUnit.Point, (byte)Charset);
        }
    }

    /// <summary>An OLE picture over a System.Drawing.Image; sizes are in HIMETRIC as OLE gives them.</summary>
    public class OlePicture : stdole.IPictureDisp
    {
        public OlePicture(Image image)
        {
            Image = image;
        }

        public Image Image { get; private set; }

        /// <summary>No GDI bitmap or palette handle exists for a managed image here.</summary>
        public int Handle { get { return 0; } }
        public int hPal { get; set; }

        /// <summary>PICTYPE_BITMAP, PICTYPE_METAFILE or PICTYPE_ICON.</summary>
        public short Type { get { return (short)(Image is Bitmap ? 1 : 4); } }
        public int Width { get { return (int)(Image.Width * 2540L / (long)Image.HorizontalResolution); } }
        public int Height { get { return (int)(Image.Height * 2540L / (long)Image.VerticalResolution); } }

        public void Render(int hdc, int x, int y, int cx, int cy, int xSrc, int ySrc, int cxSrc, int cySrc, System.IntPtr prcWBounds)
        {
            using (Graphics graphics = Graphics.FromHdc(new System.IntPtr(hdc)))
                graphics.DrawImage(Image, new Rectangle(x, y, cx, cy),
                    xSrc * Image.Width / Width, ySrc * Image.Height / Height,
                    cxSrc * Image.Width / Width, cySrc * Image.Height / Height, GraphicsUnit.Pixel);
        }
    }
}
