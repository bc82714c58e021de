// Stand-in for the ChartFX gauge library (ChartFX.WinForms.Gauge): the gauge controls. Each keeps what is set,
// paints a plain gauge of its value and writes and reads its settings as XML (Export/Import, FileFormat.Xml).
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Text;
using System.Windows.Forms;
using System.Xml;

namespace ChartFX.WinForms.Gauge
{
    /// <summary>What all gauges share: palette, images, tool tips, the settings XML and the painting frame.</summary>
    public abstract class BaseGauge : Control, ISupportInitialize
    {
        private Palette _palette = Palette.Default;
        private bool _toolTipEnabled = true;
        private readonly ImageCollection _images;

        protected BaseGauge()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint |
                     ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
            _images = new ImageCollection(this);
        }

        public Palette Palette { get { return _palette; } set { _palette = value ?? Palette.Default; Invalidate(); } }
        public bool ToolTipEnabled { get { return _toolTipEnabled; } set { _toolTipEnabled = value; } }
        public ImageCollection Images { get { return _images; } }

        public void BeginInit() { }
        public void EndInit() { Invalidate(); }

        /// <summary>Writes the gauge's settings to the stream, which stays open.</summary>
        public void Export(FileFormat format, Stream stream)
        {
            XmlDocument doc = new XmlDocument();
            XmlElement root = doc.CreateElement("GAUGE");
            doc.AppendChild(root);
            root.SetAttribute("TYPE", GetType().Name);
            Xml.Put(root, "WIDTH", Width.ToString());
            Xml.Put(root, "HEIGHT", Height.ToString());
            Xml.Put(root, "BACKCOLOR", Xml.ToText(BackColor));
            Xml.Put(root, "PALETTE", _palette.Name);
            Xml.Put(root, "TOOLTIPENABLED", _toolTipEnabled.ToString());
            WriteSettings(root);
            XmlElement images = Xml.Child(root, "IMAGES");
            foreach (GaugeImage image in _images)
            {
                XmlElement item = Xml.Child(images, "IMAGE");
                item.SetAttribute("SIZEMODE", image.SizeMode.ToString());
                item.InnerText = Xml.ToText(image.Picture);
            }
            XmlWriterSettings settings = new XmlWriterSettings { OmitXmlDeclaration = true, CloseOutput = false, Encoding = new UTF8Encoding(false) };
            using (XmlWriter writer = XmlWriter.Create(stream, settings))
            {
                doc.Save(writer);
            }
        }

        /// <summary>Takes the settings written by Export; what the XML leaves out keeps its default.</summary>
        public void Import(FileFormat format, Stream stream)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(stream);
            XmlElement root = doc.DocumentElement;
            string text = Xml.Get(root, "WIDTH");
            if (text != null) Width = int.Parse(text);
            text = Xml.Get(root, "HEIGHT");
            if (text != null) Height = int.Parse(text);
            text = Xml.Get(root, "BACKCOLOR");
            if (text != null) BackColor = Xml.ToColor(text);
            _palette = Palette.FromName(Xml.Get(root, "PALETTE"));
            _toolTipEnabled = Xml.GetBool(root, "TOOLTIPENABLED", true);
            ReadSettings(root);
            _images.Clear();
            foreach (XmlElement item in Xml.Children(root["IMAGES"]))
            {
                BitmapImage image = new BitmapImage(Xml.ToImage(item.InnerText));
                image.SizeMode = (ImageSizeMode)Enum.Parse(typeof(ImageSizeMode), item.GetAttribute("SIZEMODE"));
                _images.Add(image);
            }
            Invalidate();
        }

        internal abstract void WriteSettings(XmlElement root);
        internal abstract void ReadSettings(XmlElement root);
        internal abstract Border FrameBorder { get; }
        /// <summary>Paints the gauge itself inside the face.</summary>
        internal abstract void PaintGauge(Graphics g, Rectangle face);
        /// <summary>The face is round for circular radial styles, a rectangle otherwise.</summary>
        internal virtual bool RoundFace { get { return false; } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Graphics g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            Rectangle face = ClientRectangle;
            face.Inflate(-2, -2);
            if (face.Width <= 4 || face.Height <= 4) return;
            Border border = FrameBorder;
            using (SolidBrush inside = new SolidBrush(border.FaceColor(_palette)))
            {
                if (RoundFace) g.FillEllipse(inside, face); else g.FillRectangle(inside, face);
            }
            if (_images.Count > 0) PaintImage(g, _images[0], face);
            if (border.Visible)
            {
                using (Pen pen = new Pen(border.Color, 2))
                {
                    if (RoundFace) g.DrawEllipse(pen, face); else g.DrawRectangle(pen, face);
                }
            }
            face.Inflate(-4, -4);
            PaintGauge(g, face);
        }

        private static void PaintImage(Graphics g, GaugeImage image, Rectangle face)
        {
            Image picture = image.Picture;
            if (picture == null) return;
            switch (image.SizeMode)
            {
                case ImageSizeMode.Stretch:
                    g.DrawImage(picture, face);
                    break;
                case ImageSizeMode.Center:
                    g.DrawImage(picture, face.Left + (face.Width - picture.Width) / 2, face.Top + (face.Height - picture.Height) / 2, picture.Width, picture.Height);
                    break;
                default:
                    g.DrawImage(picture, face.Left, face.Top, picture.Width, picture.Height);
                    break;
            }
        }

        internal Color MarksColor { get { return _palette.Marks; } }
    }

    public class ImageCollection : Collection<GaugeImage>
    {
        private readonly BaseGauge _gauge;
        internal ImageCollection(BaseGauge gauge) { _gauge = gauge; }
        protected override void InsertItem(int index, GaugeImage item) { base.InsertItem(index, item); _gauge.Invalidate(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); _gauge.Invalidate(); }
        protected override void ClearItems() { base.ClearItems(); _gauge.Invalidate(); }
    }

    /// <summary>A gauge with scales; its main value is shown by the first indicator of the first scale.</summary>
    public abstract class Gauge : BaseGauge
    {
        internal abstract Scale FirstScale { get; }
        internal abstract Indicator NewIndicator();

        public Indicator MainIndicator { get { return FirstScale.MainIndicator(NewIndicator); } }
        public object MainValue { get { return MainIndicator.Value; } set { MainIndicator.Value = value; } }

        /// <summary>The colour of the section holding the value, or the indicator's colour.</summary>
        internal Color IndicatorColor(Scale scale, double value)
        {
            if (MainIndicator.UseRangeColor != RangeType.None)
                foreach (Section section in scale.Sections)
                    if (value >= section.Min && value <= section.Max) return section.Color;
            return MainIndicator.Color;
        }

        internal static string TickText(Scale scale, double value)
        {
            foreach (System.Collections.DictionaryEntry label in scale.CustomLabels)
                if (Convert.ToDouble(label.Key) == value) return Convert.ToString(label.Value);
            return scale.Tickmarks.Format.Format(value);
        }

        /// <summary>The tick values from min to max, with min and max themselves when they are always displayed.</summary>
        internal static System.Collections.Generic.List<double> TickValues(Scale scale)
        {
            System.Collections.Generic.List<double> values = new System.Collections.Generic.List<double>();
            double min = Math.Min(scale.Min, scale.Max), max = Math.Max(scale.Min, scale.Max);
            double step = scale.Tickmarks.EffectiveStep;
            if (step <= 0 || (max - min) / step > 200) return values;
            for (double v = Math.Ceiling(min / step) * step; v <= max + step * 1e-9; v += step) values.Add(v);
            if (scale.MinAlwaysDisplayed && !values.Contains(min)) values.Insert(0, min);
            if (scale.MaxAlwaysDisplayed && !values.Contains(max)) values.Add(max);
            return values;
        }
    }

    /// <summary>A dial: a needle over an arc, a half arc for the semicircular styles.</summary>
    public class RadialGauge : Gauge
    {
        private readonly PartCollection<RadialScale> _scales;
        private readonly RadialBorder _border;

        public RadialGauge()
        {
            _scales = new PartCollection<RadialScale>(null, this);
            _border = new RadialBorder { OwnerGauge = this };
        }

        public PartCollection<RadialScale> Scales { get { return _scales; } }
        public RadialScale MainScale { get { if (_scales.Count == 0) _scales.Add(new RadialScale()); return _scales[0]; } }
        public RadialBorder Border { get { return _border; } }
        internal override Scale FirstScale { get { return MainScale; } }
        internal override Indicator NewIndicator() { return new Needle(); }
        internal override Border FrameBorder { get { return _border; } }
        internal override bool RoundFace { get { return _border.Style.Name.StartsWith("Circular", StringComparison.OrdinalIgnoreCase); } }

        internal override void PaintGauge(Graphics g, Rectangle face)
        {
            RadialScale scale = MainScale;
            bool half = _border.Style.Name.StartsWith("SemiCircular", StringComparison.OrdinalIgnoreCase);
            float start = half ? 180 : 135, sweep = half ? 180 : 270;
            int size = Math.Min(face.Width, half ? face.Height * 2 : face.Height) - 16;
            if (size < 8) return;
            PointF centre = new PointF(face.Left + face.Width / 2f, half ? face.Bottom - 8 : face.Top + face.Height / 2f);
            RectangleF dial = new RectangleF(centre.X - size / 2f, centre.Y - size / 2f, size, size);
            double min = scale.Min, max = scale.Max;
            Func<double, float> angle = v => start + sweep * (float)(max == min ? 0 : Math.Max(0, Math.Min(1, (v - min) / (max - min))));
            if (scale.Bar.Visible) using (Pen pen = new Pen(scale.Bar.Color, 6)) g.DrawArc(pen, dial, start, sweep);
            foreach (Section section in scale.Sections)
                using (Pen pen = new Pen(section.Color, 6)) g.DrawArc(pen, dial, angle(section.Min), angle(section.Max) - angle(section.Min));
            if (scale.Tickmarks.Visible)
                using (Pen pen = new Pen(MarksColor))
                using (SolidBrush brush = new SolidBrush(scale.Tickmarks.Major.Label.Color))
                    foreach (double v in TickValues(scale))
                    {
                        double a = angle(v) * Math.PI / 180;
                        PointF outer = new PointF(centre.X + (float)Math.Cos(a) * size / 2, centre.Y + (float)Math.Sin(a) * size / 2);
                        PointF inner = new PointF(centre.X + (float)Math.Cos(a) * (size / 2 - 8), centre.Y + (float)Math.Sin(a) * (size / 2 - 8));
                        g.DrawLine(pen, inner, outer);
                        if (scale.Tickmarks.Major.Label.Visible)
                        {
                            string text = TickText(scale, v);
                            SizeF textSize = g.MeasureString(text, Font);
                            PointF at = new PointF(centre.X + (float)Math.Cos(a) * (size / 2 - 18), centre.Y + (float)Math.Sin(a) * (size / 2 - 18));
                            g.DrawString(text, Font, brush, at.X - textSize.Width / 2, at.Y - textSize.Height / 2);
                        }
                    }
            double value = MainIndicator.NumericValue;
            double needle = angle(value) * Math.PI / 180;
            using (Pen pen = new Pen(IndicatorColor(scale, value), 3))
                g.DrawLine(pen, centre, new PointF(centre.X + (float)Math.Cos(needle) * (size / 2 - 4), centre.Y + (float)Math.Sin(needle) * (size / 2 - 4)));
            using (SolidBrush cap = new SolidBrush(scale.Cap.Color)) g.FillEllipse(cap, centre.X - 6, centre.Y - 6, 12, 12);
        }

        internal override void WriteSettings(XmlElement root)
        {
            _border.Write(Xml.Child(root, "BORDER"));
            XmlElement scales = Xml.Child(root, "SCALES");
            foreach (RadialScale scale in _scales) scale.Write(Xml.Child(scales, "SCALE"));
        }

        internal override void ReadSettings(XmlElement root)
        {
            Xml.ReadChild(root, "BORDER", _border);
            System.Collections.Generic.List<XmlElement> scales = Xml.Children(root["SCALES"]);
            for (int i = 0; i < scales.Count; i++)
            {
                if (i >= _scales.Count) _scales.Add(new RadialScale());
                _scales[i].Read(scales[i]);
            }
        }
    }

    /// <summary>A bar gauge: a filler along a straight scale.</summary>
    public abstract class LinearGauge : Gauge
    {
        private readonly PartCollection<LinearScale> _scales;
        private readonly LinearBorder _border;

        protected LinearGauge()
        {
            _scales = new PartCollection<LinearScale>(null, this);
            _border = new LinearBorder { OwnerGauge = this };
        }

        public PartCollection<LinearScale> Scales { get { return _scales; } }
        public LinearScale MainScale { get { if (_scales.Count == 0) _scales.Add(new LinearScale()); return _scales[0]; } }
        public LinearBorder Border { get { return _border; } }
        internal override Scale FirstScale { get { return MainScale; } }
        internal override Indicator NewIndicator() { return new Filler(); }
        internal override Border FrameBorder { get { return _border; } }
        internal abstract bool Vertical { get; }

        internal override void PaintGauge(Graphics g, Rectangle face)
        {
            LinearScale scale = MainScale;
            double min = scale.Min, max = scale.Max;
            Func<double, float> at = v => (float)(max == min ? 0 : Math.Max(0, Math.Min(1, (v - min) / (max - min))));
            RectangleF track = Vertical
                ? new RectangleF(face.Left + face.Width / 2f - 8, face.Top + 8, 16, face.Height - 16)
                : new RectangleF(face.Left + 8, face.Top + face.Height / 2f - 8, face.Width - 16, 16);
            Func<double, double, RectangleF> part = (from, to) => Vertical
                ? new RectangleF(track.Left, track.Bottom - track.Height * at(to), track.Width, track.Height * (at(to) - at(from)))
                : new RectangleF(track.Left + track.Width * at(from), track.Top, track.Width * (at(to) - at(from)), track.Height);
            if (scale.Bar.Visible) using (SolidBrush brush = new SolidBrush(scale.Bar.Color)) g.FillRectangle(brush, track);
            foreach (Section section in scale.Sections)
                using (SolidBrush brush = new SolidBrush(section.Color)) g.FillRectangle(brush, part(section.Min, section.Max));
            double value = MainIndicator.NumericValue;
            using (SolidBrush brush = new SolidBrush(IndicatorColor(scale, value))) g.FillRectangle(brush, Inset(part(min, value)));
            if (!scale.Tickmarks.Visible) return;
            using (Pen pen = new Pen(MarksColor))
            using (SolidBrush brush = new SolidBrush(scale.Tickmarks.Major.Label.Color))
                foreach (double v in TickValues(scale))
                {
                    float p = at(v);
                    PointF mark = Vertical ? new PointF(track.Right + 2, track.Bottom - track.Height * p) : new PointF(track.Left + track.Width * p, track.Bottom + 2);
                    g.DrawLine(pen, mark, Vertical ? new PointF(mark.X + 6, mark.Y) : new PointF(mark.X, mark.Y + 6));
                    if (scale.Tickmarks.Major.Label.Visible)
                    {
                        string text = TickText(scale, v);
                        SizeF size = g.MeasureString(text, Font);
                        if (Vertical) g.DrawString(text, Font, brush, mark.X + 8, mark.Y - size.Height / 2);
                        else g.DrawString(text, Font, brush, mark.X - size.Width / 2, mark.Y + 7);
                    }
                }
        }

        private static RectangleF Inset(RectangleF r) { r.Inflate(-3, -3); return r; }

        internal override void WriteSettings(XmlElement root)
        {
            _border.Write(Xml.Child(root, "BORDER"));
            XmlElement scales = Xml.Child(root, "SCALES");
            foreach (LinearScale scale in _scales) scale.Write(Xml.Child(scales, "SCALE"));
        }

        internal override void ReadSettings(XmlElement root)
        {
            Xml.ReadChild(root, "BORDER", _border);
            System.Collections.Generic.List<XmlElement> scales = Xml.Children(root["SCALES"]);
            for (int i = 0; i < scales.Count; i++)
            {
                if (i >= _scales.Count) _scales.Add(new LinearScale());
                _scales[i].Read(scales[i]);
            }
        }
    }

    public class HorizontalGauge : LinearGauge
    {
        internal override bool Vertical { get { return false; } }
    }

    public class VerticalGauge : LinearGauge
    {
        internal override bool Vertical { get { return true; } }
    }

    /// <summary>A digital read-out of its value, padded to ValuePadding characters, with the unlit segments faint.</summary>
    public class DigitalPanel : BaseGauge
    {
        private object _value = "";
        private int _valuePadding;
        private string _valueFormat = "";
        private readonly DigitalAppearance _appearance;
        private readonly LinearBorder _border;

        public DigitalPanel()
        {
            _appearance = new DigitalAppearance { OwnerGauge = this };
            _border = new LinearBorder { OwnerGauge = this };
        }

        public object Value { get { return _value; } set { _value = value; Invalidate(); } }
        public int ValuePadding { get { return _valuePadding; } set { _valuePadding = value; Invalidate(); } }
        public string ValueFormat { get { return _valueFormat; } set { _valueFormat = value ?? ""; Invalidate(); } }
        public DigitalAppearance Appearance { get { return _appearance; } }
        public LinearBorder Border { get { return _border; } }
        internal override Border FrameBorder { get { return _border; } }

        /// <summary>A number through ValueFormat, text as it is, right aligned in ValuePadding characters.</summary>
        internal string DisplayText
        {
            get
            {
                string text;
                if (_value is double || _value is int || _value is decimal)
                    text = _valueFormat.Length == 0 ? Convert.ToString(_value) : Convert.ToDouble(_value).ToString(_valueFormat);
                else
                    text = Convert.ToString(_value);
                return text.PadLeft(_valuePadding);
            }
        }

        internal override void PaintGauge(Graphics g, Rectangle face)
        {
            string text = DisplayText;
            if (text.Length == 0) return;
            float height = Math.Max(6, face.Height * _appearance.Size * 0.8f);
            // Monospaced characters are about 0.6 of their height wide; the text shrinks to fit the face.
            height = Math.Min(height, face.Width / (text.Length * 0.62f));
            using (Font font = new Font(FontFamily.GenericMonospace, Math.Max(4, height), FontStyle.Bold, GraphicsUnit.Pixel))
            {
                SizeF size = g.MeasureString(text, font);
                PointF at = new PointF(face.Right - size.Width, face.Top + (face.Height - size.Height) / 2);
                int unlit = 255 * (100 - Math.Max(0, Math.Min(100, _appearance.OffDigitTransparency))) / 100 / 4;
                using (SolidBrush off = new SolidBrush(Color.FromArgb(unlit, _appearance.Color)))
                    g.DrawString(new string('8', text.Length), font, off, at);
                using (SolidBrush on = new SolidBrush(_appearance.Color))
                    g.DrawString(text, font, on, at);
            }
        }

        internal override void WriteSettings(XmlElement root)
        {
            _border.Write(Xml.Child(root, "BORDER"));
            _appearance.Write(Xml.Child(root, "APPEARANCE"));
            Xml.Put(root, "VALUEPADDING", _valuePadding.ToString());
            Xml.Put(root, "VALUEFORMAT", _valueFormat);
            Xml.Put(Xml.Child(root, "VALUE"), "UNDERLYINGVALUE", Convert.ToString(_value));
        }

        internal override void ReadSettings(XmlElement root)
        {
            Xml.ReadChild(root, "BORDER", _border);
            Xml.ReadChild(root, "APPEARANCE", _appearance);
            _valuePadding = Xml.GetInt(root, "VALUEPADDING", 0);
            _valueFormat = Xml.Get(root, "VALUEFORMAT") ?? "";
            XmlElement value = root["VALUE"];
            if (value != null && value["UNDERLYINGVALUE"] != null) _value = value["UNDERLYINGVALUE"].InnerText;
        }
    }
}
