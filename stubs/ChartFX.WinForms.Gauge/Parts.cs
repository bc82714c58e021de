// Stand-in for the ChartFX gauge library (ChartFX.WinForms.Gauge): the parts of a gauge (scales, indicators,
// sections, borders, styles, palettes, images), each keeping what is set and writing and reading its settings.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Xml;

namespace ChartFX.WinForms.Gauge
{
    public enum FileFormat { Xml }
    // The project names stretching both Stretch and StretchImage, and an indicator taking its section's
    // colour both Value and Color: each pair is one setting here.
    public enum ImageSizeMode { Normal, Center, Stretch, StretchImage = Stretch }
    public enum ValueFormatType { Default, Currency, Mask, G }
    public enum RangeType { None, Value, Color = Value }

    /// <summary>A part of a gauge: a change to it repaints the gauge it belongs to.</summary>
    public abstract class GaugePart
    {
        internal GaugePart ParentPart;
        internal BaseGauge OwnerGauge;
        internal BaseGauge Root { get { return OwnerGauge ?? (ParentPart == null ? null : ParentPart.Root); } }
        protected void Changed() { BaseGauge gauge = Root; if (gauge != null) gauge.Invalidate(); }
        internal abstract void Write(XmlElement e);
        internal abstract void Read(XmlElement e);
    }

    /// <summary>A colour that is either set or falls back to its default; only a set colour is written.</summary>
    internal struct PartColor
    {
        private Color? _value;
        public Color Get(Color fallback) { return _value ?? fallback; }
        public void Set(Color value) { _value = value; }
        public void Reset() { _value = null; }
        public void Write(XmlElement e, string name) { if (_value.HasValue) Xml.Put(e, name, Xml.ToText(_value.Value)); }
        public void Read(XmlElement e, string name) { string text = Xml.Get(e, name); _value = text == null ? (Color?)null : Xml.ToColor(text); }
    }

    /// <summary>How a value is turned into text: default, currency, a mask, or general with decimals.</summary>
    public class ValueFormat : GaugePart
    {
        private ValueFormatType _formatType;
        private int _decimals = -1;
        private string _formatCustom = "";
        public ValueFormatType FormatType { get { return _formatType; } set { _formatType = value; Changed(); } }
        public int Decimals { get { return _decimals; } set { _decimals = value; Changed(); } }
        public string FormatCustom { get { return _formatCustom; } set { _formatCustom = value ?? ""; Changed(); } }

        public string Format(double value)
        {
            switch (_formatType)
            {
                case ValueFormatType.Currency: return value.ToString(_decimals < 0 ? "C" : "C" + _decimals);
                case ValueFormatType.Mask: return _formatCustom.Length == 0 ? value.ToString() : value.ToString(_formatCustom);
                case ValueFormatType.G: return value.ToString(_decimals < 0 ? "G" : "G" + Math.Max(1, _decimals + 1));
                default: return _decimals < 0 ? value.ToString() : value.ToString("F" + _decimals);
            }
        }

        internal override void Write(XmlElement e)
        {
            Xml.Put(e, "FORMATTYPE", _formatType.ToString());
            Xml.Put(e, "DECIMALS", _decimals.ToString());
            Xml.Put(e, "FORMATCUSTOM", _formatCustom);
        }

        internal override void Read(XmlElement e)
        {
            _formatType = Xml.GetEnum(e, "FORMATTYPE", ValueFormatType.Default);
            _decimals = Xml.GetInt(e, "DECIMALS", -1);
            _formatCustom = Xml.Get(e, "FORMATCUSTOM") ?? "";
        }
    }

    /// <summary>The band along a scale.</summary>
    public class Bar : GaugePart
    {
        private bool _visible = true;
        private PartColor _color;
        public bool Visible { get { return _visible; } set { _visible = value; Changed(); } }
        public Color Color { get { return _color.Get(Color.LightSteelBlue); } set { _color.Set(value); Changed(); } }
        internal override void Write(XmlElement e) { Xml.Put(e, "VISIBLE", _visible.ToString()); _color.Write(e, "COLOR"); }
        internal override void Read(XmlElement e) { _visible = Xml.GetBool(e, "VISIBLE", true); _color.Read(e, "COLOR"); }
    }

    public class TickmarkLabel : GaugePart
    {
        private bool _visible = true;
        private PartColor _color;
        public bool Visible { get { return _visible; } set { _visible = value; Changed(); } }
        public Color Color { get { return _color.Get(Color.Black); } set { _color.Set(value); Changed(); } }
        internal override void Write(XmlElement e) { Xml.Put(e, "VISIBLE", _visible.ToString()); _color.Write(e, "COLOR"); }
        internal override void Read(XmlElement e) { _visible = Xml.GetBool(e, "VISIBLE", true); _color.Read(e, "COLOR"); }
    }

    /// <summary>The major tick marks: a step of -1 lets the scale choose it.</summary>
    public class Tickmark : GaugePart
    {
        private double _step = -1;
        private readonly TickmarkLabel _label;
        public Tickmark() { _label = new TickmarkLabel { ParentPart = this }; }
        public double Step { get { return _step; } set { _step = value; Changed(); } }
        public TickmarkLabel Label { get { return _label; } }
        internal override void Write(XmlElement e) { Xml.Put(e, "STEP", Xml.ToText(_step)); _label.Write(Xml.Child(e, "LABEL")); }
        internal override void Read(XmlElement e) { _step = Xml.GetDouble(e, "STEP", -1); Xml.ReadChild(e, "LABEL", _label); }
    }

    public class Tickmarks : GaugePart
    {
        private bool _visible = true;
        private readonly Tickmark _major;
        private readonly ValueFormat _format;
        public Tickmarks() { _major = new Tickmark { ParentPart = this }; _format = new ValueFormat { ParentPart = this }; }
        public bool Visible { get { return _visible; } set { _visible = value; Changed(); } }
        public Tickmark Major { get { return _major; } }
        public ValueFormat Format { get { return _format; } }

        /// <summary>A step of 1, 2 or 5 times a power of ten that splits the scale into at most five parts.</summary>
        public double ComputeOptimumMajorTickmarkStep()
        {
            Scale scale = ParentPart as Scale;
            double range = scale == null ? 100 : Math.Abs(scale.Max - scale.Min);
            if (range <= 0 || double.IsNaN(range) || double.IsInfinity(range)) return 1;
            double raw = range / 5;
            double power = Math.Pow(10, Math.Floor(Math.Log10(raw)));
            foreach (double factor in new[] { 1.0, 2.0, 5.0, 10.0 })
                if (factor * power >= raw * (1 - 1e-9)) return factor * power;
            return 10 * power;
        }

        internal double EffectiveStep { get { return _major.Step > 0 ? _major.Step : ComputeOptimumMajorTickmarkStep(); } }

        internal override void Write(XmlElement e)
        {
            Xml.Put(e, "VISIBLE", _visible.ToString());
            _major.Write(Xml.Child(e, "MAJOR"));
            _format.Write(Xml.Child(e, "FORMAT"));
        }

        internal override void Read(XmlElement e)
        {
            _visible = Xml.GetBool(e, "VISIBLE", true);
            Xml.ReadChild(e, "MAJOR", _major);
            Xml.ReadChild(e, "FORMAT", _format);
        }
    }

    /// <summary>The hub at the centre of a radial scale.</summary>
    public class Cap : GaugePart
    {
        private PartColor _color;
        public Color Color { get { return _color.Get(Color.DimGray); } set { _color.Set(value); Changed(); } }
        public void ResetColor() { _color.Reset(); Changed(); }
        internal override void Write(XmlElement e) { _color.Write(e, "COLOR"); }
        internal override void Read(XmlElement e) { _color.Read(e, "COLOR"); }
    }

    /// <summary>A range of a scale drawn in its own colour.</summary>
    public class Section : GaugePart
    {
        private double _min;
        private double _max;
        private Color _color = Color.Green;
        public double Min { get { return _min; } set { _min = value; Changed(); } }
        public double Max { get { return _max; } set { _max = value; Changed(); } }
        public Color Color { get { return _color; } set { _color = value; Changed(); } }

        internal override void Write(XmlElement e)
        {
            Xml.Put(e, "MIN", Xml.ToText(_min));
            Xml.Put(e, "MAX", Xml.ToText(_max));
            Xml.Put(e, "COLOR", Xml.ToText(_color));
        }

        internal override void Read(XmlElement e)
        {
            _min = Xml.GetDouble(e, "MIN", 0);
            _max = Xml.GetDouble(e, "MAX", 0);
            _color = Xml.ToColor(Xml.Get(e, "COLOR") ?? "Green");
        }
    }

    /// <summary>Items that belong to a part: adding one makes it a child of that part.</summary>
    public class PartCollection<T> : Collection<T> where T : GaugePart
    {
        private readonly GaugePart _parentPart;
        private readonly BaseGauge _ownerGauge;
        internal PartCollection(GaugePart parentPart, BaseGauge ownerGauge) { _parentPart = parentPart; _ownerGauge = ownerGauge; }

        public void AddRange(T[] items) { foreach (T item in items) Add(item); }

        protected override void InsertItem(int index, T item)
        {
            item.ParentPart = _parentPart;
            item.OwnerGauge = _ownerGauge;
            base.InsertItem(index, item);
            Repaint();
        }

        protected override void RemoveItem(int index) { base.RemoveItem(index); Repaint(); }
        protected override void ClearItems() { base.ClearItems(); Repaint(); }

        private void Repaint()
        {
            BaseGauge gauge = _ownerGauge ?? (_parentPart == null ? null : _parentPart.Root);
            if (gauge != null) gauge.Invalidate();
        }
    }

    public class SectionCollection : PartCollection<Section>
    {
        internal SectionCollection(GaugePart parentPart) : base(parentPart, null) { }
        public new int Add(Section section) { base.Add(section); return Count - 1; }
    }

    /// <summary>What points at a value on a scale; the value may be a number or text.</summary>
    public abstract class Indicator : GaugePart
    {
        private PartColor _color;
        private RangeType _useRangeColor = RangeType.None;
        private object _value = 0.0;
        private readonly ValueFormat _format;
        protected Indicator() { _format = new ValueFormat { ParentPart = this }; }
        public Color Color { get { return _color.Get(Color.Firebrick); } set { _color.Set(value); Changed(); } }
        public void ResetColor() { _color.Reset(); Changed(); }
        public RangeType UseRangeColor { get { return _useRangeColor; } set { _useRangeColor = value; Changed(); } }
        public ValueFormat Format { get { return _format; } }
        public object Value { get { return _value; } set { _value = value; Changed(); } }

        internal double NumericValue
        {
            get
            {
                double number;
                if (_value is double) return (double)_value;
                return double.TryParse(Convert.ToString(_value), out number) ? number : 0;
            }
        }

        internal override void Write(XmlElement e)
        {
            _color.Write(e, "COLOR");
            Xml.Put(e, "USERANGECOLOR", _useRangeColor.ToString());
            _format.Write(Xml.Child(e, "FORMAT"));
            Xml.Put(Xml.Child(e, "VALUE"), "UNDERLYINGVALUE", Convert.ToString(_value));
        }

        internal override void Read(XmlElement e)
        {
            _color.Read(e, "COLOR");
            _useRangeColor = Xml.GetEnum(e, "USERANGECOLOR", RangeType.None);
            Xml.ReadChild(e, "FORMAT", _format);
            XmlElement value = e["VALUE"];
            if (value != null && value["UNDERLYINGVALUE"] != null) _value = value["UNDERLYINGVALUE"].InnerText;
        }
    }

    public class Needle : Indicator { }
    public class Filler : Indicator { }

    /// <summary>A scale with its range (automatic unless set), band, tick marks, labels, sections and indicators.</summary>
    public abstract class Scale : GaugePart
    {
        private double? _min;
        private double? _max;
        private double? _autoScaleInterval;
        private bool _maxAlwaysDisplayed;
        private bool _minAlwaysDisplayed;
        private PartColor _color;
        private readonly Bar _bar;
        private readonly Tickmarks _tickmarks;
        private readonly SortedList _customLabels = new SortedList();
        private readonly SectionCollection _sections;
        private readonly PartCollection<Indicator> _indicators;

        protected Scale()
        {
            _bar = new Bar { ParentPart = this };
            _tickmarks = new Tickmarks { ParentPart = this };
            _sections = new SectionCollection(this);
            _indicators = new PartCollection<Indicator>(this, null);
        }

        /// <summary>The set minimum, or without one 0 (or a round number below a negative value).</summary>
        public double Min
        {
            get { return _min ?? Math.Min(0, -NiceCeiling(-ValueForAutoScale)); }
            set { _min = value; Changed(); }
        }

        /// <summary>The set maximum, or without one 100 (or the next round number above a larger value).</summary>
        public double Max
        {
            get { return _max ?? Math.Max(100, NiceCeiling(ValueForAutoScale)); }
            set { _max = value; Changed(); }
        }

        public void ResetMin() { _min = null; Changed(); }
        public void ResetMax() { _max = null; Changed(); }
        public double? AutoScaleInterval { get { return _autoScaleInterval; } set { _autoScaleInterval = value; Changed(); } }
        public bool MaxAlwaysDisplayed { get { return _maxAlwaysDisplayed; } set { _maxAlwaysDisplayed = value; Changed(); } }
        public bool MinAlwaysDisplayed { get { return _minAlwaysDisplayed; } set { _minAlwaysDisplayed = value; Changed(); } }
        public Color Color { get { return _color.Get(Color.LightSteelBlue); } set { _color.Set(value); Changed(); } }
        public Bar Bar { get { return _bar; } }
        public Tickmarks Tickmarks { get { return _tickmarks; } }
        /// <summary>Label texts by scale value.</summary>
        public SortedList CustomLabels { get { return _customLabels; } }
        public SectionCollection Sections { get { return _sections; } }
        public PartCollection<Indicator> Indicators { get { return _indicators; } }

        private double ValueForAutoScale { get { return _indicators.Count == 0 ? 0 : _indicators[0].NumericValue; } }

        private static double NiceCeiling(double value)
        {
            if (value <= 0) return 0;
            double power = Math.Pow(10, Math.Floor(Math.Log10(value)));
            foreach (double factor in new[] { 1.0, 2.0, 5.0, 10.0 })
                if (factor * power >= value) return factor * power;
            return 10 * power;
        }

        internal Indicator MainIndicator(Func<Indicator> create)
        {
            if (_indicators.Count == 0) _indicators.Add(create());
            return _indicators[0];
        }

        internal override void Write(XmlElement e)
        {
            if (_min.HasValue) Xml.Put(e, "MIN", Xml.ToText(_min.Value));
            if (_max.HasValue) Xml.Put(e, "MAX", Xml.ToText(_max.Value));
            if (_autoScaleInterval.HasValue) Xml.Put(e, "AUTOSCALEINTERVAL", Xml.ToText(_autoScaleInterval.Value));
            Xml.Put(e, "MAXALWAYSDISPLAYED", _maxAlwaysDisplayed.ToString());
            Xml.Put(e, "MINALWAYSDISPLAYED", _minAlwaysDisplayed.ToString());
            _color.Write(e, "COLOR");
            _bar.Write(Xml.Child(e, "BAR"));
            _tickmarks.Write(Xml.Child(e, "TICKMARKS"));
            XmlElement labels = Xml.Child(e, "CUSTOMLABELS");
            foreach (DictionaryEntry label in _customLabels)
            {
                XmlElement item = Xml.Child(labels, "LABEL");
                item.SetAttribute("VALUE", Xml.ToText(Convert.ToDouble(label.Key)));
                item.InnerText = Convert.ToString(label.Value);
            }
            XmlElement sections = Xml.Child(e, "SECTIONS");
            foreach (Section section in _sections) section.Write(Xml.Child(sections, "SECTION"));
            XmlElement indicators = Xml.Child(e, "INDICATORS");
            foreach (Indicator indicator in _indicators) indicator.Write(Xml.Child(indicators, indicator.GetType().Name.ToUpperInvariant()));
        }

        internal override void Read(XmlElement e)
        {
            string text = Xml.Get(e, "MIN");
            _min = text == null ? (double?)null : Xml.ToDouble(text);
            text = Xml.Get(e, "MAX");
            _max = text == null ? (double?)null : Xml.ToDouble(text);
            text = Xml.Get(e, "AUTOSCALEINTERVAL");
            _autoScaleInterval = text == null ? (double?)null : Xml.ToDouble(text);
            _maxAlwaysDisplayed = Xml.GetBool(e, "MAXALWAYSDISPLAYED", false);
            _minAlwaysDisplayed = Xml.GetBool(e, "MINALWAYSDISPLAYED", false);
            _color.Read(e, "COLOR");
            Xml.ReadChild(e, "BAR", _bar);
            Xml.ReadChild(e, "TICKMARKS", _tickmarks);
            _customLabels.Clear();
            foreach (XmlElement label in Xml.Children(e["CUSTOMLABELS"]))
                _customLabels[Xml.ToDouble(label.GetAttribute("VALUE"))] = label.InnerText;
            _sections.Clear();
            foreach (XmlElement item in Xml.Children(e["SECTIONS"]))
            {
                Section section = new Section();
                section.Read(item);
                _sections.Add(section);
            }
            List<XmlElement> indicators = Xml.Children(e["INDICATORS"]);
            for (int i = 0; i < indicators.Count; i++)
            {
                if (i >= _indicators.Count) _indicators.Add(indicators[i].Name == "FILLER" ? (Indicator)new Filler() : new Needle());
                _indicators[i].Read(indicators[i]);
            }
        }
    }

    public class RadialScale : Scale
    {
        private readonly Cap _cap;
        public RadialScale() { _cap = new Cap { ParentPart = this }; }
        public Cap Cap { get { return _cap; } }
        internal override void Write(XmlElement e) { base.Write(e); _cap.Write(Xml.Child(e, "CAP")); }
        internal override void Read(XmlElement e) { base.Read(e); Xml.ReadChild(e, "CAP", _cap); }
    }

    public class LinearScale : Scale { }

    /// <summary>A named built-in look; the names are the ones a gauge offers.</summary>
    public abstract class NamedStyle
    {
        private readonly string _name;
        protected NamedStyle(string name) { _name = name; }
        public string Name { get { return _name; } }
    }

    public class RadialBorderStyle : NamedStyle
    {
        public RadialBorderStyle(string name) : base(name) { }
        public static RadialBorderStyle[] GetBuiltInStyles()
        {
            return new[] { "CircularBorder01", "CircularBorder07", "SemiCircularBorder04", "SemiCircularBorder07", "RectangularBorder01", "RectangularBorder02" }
                .Select(name => new RadialBorderStyle(name)).ToArray();
        }
        public static implicit operator RadialBorderStyle(string name) { return new RadialBorderStyle(name); }
    }

    public class LinearBorderStyle : NamedStyle
    {
        public LinearBorderStyle(string name) : base(name) { }
        public static LinearBorderStyle[] GetBuiltInStyles()
        {
            return new[] { "LinearBorder12", "LinearBorder11", "Thermometer02" }.Select(name => new LinearBorderStyle(name)).ToArray();
        }
        public static implicit operator LinearBorderStyle(string name) { return new LinearBorderStyle(name); }
    }

    public class DigitalCharacterStyle : NamedStyle
    {
        public DigitalCharacterStyle(string name) : base(name) { }
        public static DigitalCharacterStyle[] GetBuiltInStyles()
        {
            return new[] { "SevenSegments01", "SevenSegments02", "FourteenSegments01", "FourteenSegments02", "LED07", "LED02", "LED01" }
                .Select(name => new DigitalCharacterStyle(name)).ToArray();
        }
        public static implicit operator DigitalCharacterStyle(string name) { return new DigitalCharacterStyle(name); }
    }

    /// <summary>The frame of a gauge and the colour inside it.</summary>
    public abstract class Border : GaugePart
    {
        private PartColor _color;
        private PartColor _insideColor;
        private bool _visible = true;
        public Color Color { get { return _color.Get(Color.Gray); } set { _color.Set(value); Changed(); } }
        public void ResetColor() { _color.Reset(); Changed(); }
        public Color InsideColor { get { return _insideColor.Get(Color.WhiteSmoke); } set { _insideColor.Set(value); Changed(); } }
        public void ResetInsideColor() { _insideColor.Reset(); Changed(); }
        /// <summary>The set inside colour, or the palette's face colour.</summary>
        internal Color FaceColor(Palette palette) { return _insideColor.Get(palette.Face); }
        public bool Visible { get { return _visible; } set { _visible = value; Changed(); } }
        internal abstract string StyleName { get; }
        internal abstract void ReadStyle(string name);

        internal override void Write(XmlElement e)
        {
            Xml.Put(e, "STYLE", StyleName);
            _color.Write(e, "COLOR");
            _insideColor.Write(e, "INSIDECOLOR");
            Xml.Put(e, "VISIBLE", _visible.ToString());
        }

        internal override void Read(XmlElement e)
        {
            string style = Xml.Get(e, "STYLE");
            if (style != null) ReadStyle(style);
            _color.Read(e, "COLOR");
            _insideColor.Read(e, "INSIDECOLOR");
            _visible = Xml.GetBool(e, "VISIBLE", true);
        }
    }

    public class RadialBorder : Border
    {
        private RadialBorderStyle _style = new RadialBorderStyle("CircularBorder01");
        public RadialBorderStyle Style { get { return _style; } set { _style = value; Changed(); } }
        internal override string StyleName { get { return _style.Name; } }
        internal override void ReadStyle(string name) { _style = new RadialBorderStyle(name); }
    }

    public class LinearBorder : Border
    {
        private LinearBorderStyle _style = new LinearBorderStyle("LinearBorder12");
        public LinearBorderStyle Style { get { return _style; } set { _style = value; Changed(); } }
        internal override string StyleName { get { return _style.Name; } }
        internal override void ReadStyle(string name) { _style = new LinearBorderStyle(name); }
    }

    /// <summary>The characters of a digital panel: their style, colour, size and how faint the unlit segments are.</summary>
    public class DigitalAppearance : GaugePart
    {
        private DigitalCharacterStyle _style = new DigitalCharacterStyle("SevenSegments01");
        private PartColor _color;
        private float _size = 1f;
        private int _offDigitTransparency = 15;
        public DigitalCharacterStyle Style { get { return _style; } set { _style = value; Changed(); } }
        public Color Color { get { return _color.Get(Color.Red); } set { _color.Set(value); Changed(); } }
        public void ResetColor() { _color.Reset(); Changed(); }
        public float Size { get { return _size; } set { _size = value; Changed(); } }
        /// <summary>Percent of transparency of the unlit segments, 0 to 100.</summary>
        public int OffDigitTransparency { get { return _offDigitTransparency; } set { _offDigitTransparency = value; Changed(); } }

        internal override void Write(XmlElement e)
        {
            Xml.Put(e, "STYLE", _style.Name);
            _color.Write(e, "COLOR");
            Xml.Put(e, "SIZE", Xml.ToText(_size));
            Xml.Put(e, "OFFDIGITTRANSPARENCY", _offDigitTransparency.ToString());
        }

        internal override void Read(XmlElement e)
        {
            _style = new DigitalCharacterStyle(Xml.Get(e, "STYLE") ?? "SevenSegments01");
            _color.Read(e, "COLOR");
            _size = (float)Xml.GetDouble(e, "SIZE", 1);
            _offDigitTransparency = Xml.GetInt(e, "OFFDIGITTRANSPARENCY", 15);
        }
    }

    /// <summary>A colour scheme for the face and the marks of a gauge.</summary>
    public class Palette
    {
        private static readonly Palette _default = new Palette("Default", Color.WhiteSmoke, Color.SteelBlue);
        private static readonly Palette _blue = new Palette("Blue", Color.AliceBlue, Color.RoyalBlue);
        private static readonly Palette _green = new Palette("Green", Color.Honeydew, Color.SeaGreen);
        private static readonly Palette _gray = new Palette("Gray", Color.Gainsboro, Color.DimGray);

        private readonly string _name;
        internal readonly Color Face;
        internal readonly Color Marks;

        private Palette(string name, Color face, Color marks) { _name = name; Face = face; Marks = marks; }

        public static Palette Default { get { return _default; } }
        public static Palette Blue { get { return _blue; } }
        public static Palette Green { get { return _green; } }
        public static Palette Gray { get { return _gray; } }
        public string Name { get { return _name; } }

        internal static Palette FromName(string name)
        {
            foreach (Palette palette in new[] { _default, _blue, _green, _gray })
                if (string.Equals(palette._name, name, StringComparison.OrdinalIgnoreCase)) return palette;
            return _default;
        }
    }

    /// <summary>An image drawn inside a gauge.</summary>
    public abstract class GaugeImage
    {
        public ImageSizeMode SizeMode { get; set; }
        internal abstract Image Picture { get; }
    }

    public class BitmapImage : GaugeImage
    {
        private readonly Image _image;
        public BitmapImage(Image image) { _image = image; }
        internal override Image Picture { get { return _image; } }
    }

    /// <summary>Writing and reading the settings XML: elements by name, numbers in the invariant culture.</summary>
    internal static class Xml
    {
        private static readonly System.Globalization.CultureInfo Invariant = System.Globalization.CultureInfo.InvariantCulture;

        public static XmlElement Child(XmlElement parent, string name)
        {
            XmlElement child = parent.OwnerDocument.CreateElement(name);
            parent.AppendChild(child);
            return child;
        }

        public static void Put(XmlElement parent, string name, string value) { Child(parent, name).InnerText = value ?? ""; }
        public static string Get(XmlElement parent, string name) { XmlElement e = parent[name]; return e == null ? null : e.InnerText; }
        public static void ReadChild(XmlElement parent, string name, GaugePart part) { XmlElement e = parent[name]; if (e != null) part.Read(e); }

        public static List<XmlElement> Children(XmlElement parent)
        {
            return parent == null ? new List<XmlElement>() : parent.ChildNodes.OfType<XmlElement>().ToList();
        }

        public static string ToText(double value) { return value.ToString("R", Invariant); }
        public static double ToDouble(string text) { return double.Parse(text, Invariant); }
        public static double GetDouble(XmlElement e, string name, double fallback) { string text = Get(e, name); return text == null ? fallback : ToDouble(text); }
        public static int GetInt(XmlElement e, string name, int fallback) { string text = Get(e, name); return text == null ? fallback : int.Parse(text, Invariant); }
        public static bool GetBool(XmlElement e, string name, bool fallback) { string text = Get(e, name); return text == null ? fallback : bool.Parse(text); }
        public static T GetEnum<T>(XmlElement e, string name, T fallback) where T : struct { string text = Get(e, name); return text == null ? fallback : (T)Enum.Parse(typeof(T), text); }

        /// <summary>A named colour by its name, any other as #AARRGGBB.</summary>
        public static string ToText(Color color) { return color.IsNamedColor ? color.Name : "#" + color.ToArgb().ToString("X8"); }

        public static Color ToColor(string text)
        {
            return text.StartsWith("#") ? Color.FromArgb(int.Parse(text.Substring(1), System.Globalization.NumberStyles.HexNumber)) : Color.FromName(text);
        }

        public static string ToText(Image image)
        {
            using (MemoryStream stream = new MemoryStream())
            {
                new Bitmap(image).Save(stream, ImageFormat.Png);
                return Convert.ToBase64String(stream.ToArray());
            }
        }

        public static Image ToImage(string text) { return new Bitmap(new MemoryStream(Convert.FromBase64String(text))); }
    }
}
