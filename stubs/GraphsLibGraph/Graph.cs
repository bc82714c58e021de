// Stand-in for the Graph ActiveX control (graph32): a plain graph that keeps its data, titles and settings,
// paints a plain bar, line or pie chart of its data, writes its image and settings files and raises its events.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace GraphsLib
{
    /// <summary>
    /// Found by the AxGraph wrapper's clsid. Scalar settings are kept by name; the indexed data (values, labels,
    /// legends, fonts ...) are kept per array, by point (ThisPoint) or by set and point for the data values.
    /// </summary>
    [Guid("827e9f50-96a4-11cf-823e-000021570103")]
    public partial class Graph : AxHostStandIn.StandInControl, _DGraph
    {
        private static readonly Dictionary<string, PropertyInfo> Properties = new Dictionary<string, PropertyInfo>();

        /// <summary>Settings the settings file leaves out: actions, the data cursor and size, files, handles.</summary>
        private static readonly HashSet<string> NotSettings = new HashSet<string>
        {
            "hWnd", "Enabled", "DrawMode", "DataReset", "ThisSet", "ThisPoint", "NumSets", "NumPoints", "GraphFile",
            "GraphName", "QuickData", "_QuickData", "CtlVersion", "PropertyPages", "HWin", "NWin", "NView", "NMView",
            "ImageFile", "Picture", "DataSource", "ISVDataSource"
        };

        /// <summary>The arrays each DataReset value clears, by value; 9 clears all, 27 and 28 save and restore all.</summary>
        private static readonly string[][] ResetArrays =
        {
            new string[0], new[] { "GraphData" }, new[] { "ColorData" }, new[] { "ExtraData" }, new[] { "LabelText" },
            new[] { "LegendText" }, new[] { "PatternData" }, new[] { "SymbolData" }, new[] { "XPosData" }, null,
            new[] { "FName", "FSize", "FStyle", "FSizeEx", "EnhFontBehavior" }, new[] { "YLabelText" }, new[] { "ZLabelText" },
            new[] { "ZPosData" }, new[] { "EBarGraphDataMinus" }, new[] { "EBarGraphDataPlus" }, new[] { "EBarXPosDataMinus" },
            new[] { "EBarXPosDataPlus" }, new[] { "DataLabelText" }, new[] { "OverlayGraphData" }, new[] { "DataField" },
            new[] { "MapRefStrings" }, new[] { "XPosField" }, new[] { "OverlayXPosData" }, new[] { "OverlayExtraData" },
            new[] { "TrendSet" }, new[] { "OverlayTrendSet" }
        };

        private static readonly Color[] Colors =
        {
            Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.DarkOrange,
            Color.CadetBlue, Color.Sienna
        };

        private readonly Dictionary<string, object> values = new Dictionary<string, object>();
        private Dictionary<string, SortedDictionary<int, object>> arrays = new Dictionary<string, SortedDictionary<int, object>>();
        private Dictionary<string, SortedDictionary<int, object>> saved;
        private readonly List<KeyValuePair<GraphicsPath, Point>> hits = new List<KeyValuePair<GraphicsPath, Point>>();

        static Graph()
        {
            foreach (PropertyInfo property in typeof(_DGraph).GetProperties())
                Properties[property.Name] = property;
        }

        public Graph() : base(typeof(_DGraphEvents))
        {
            BackColor = Color.White;
            values["NumSets"] = (short)1;
            values["NumPoints"] = (short)5;
            values["ThisSet"] = (short)1;
            values["ThisPoint"] = (short)1;
            values["AutoInc"] = AutoIncConstants.graphOn;
            values["GraphType"] = GraphTypeConstants.gphBar2D;
        }

        private short NumSets { get { return (short)Get("NumSets"); } }
        private short NumPoints { get { return (short)Get("NumPoints"); } }
        private int CurrentPoint { get { return (short)Get("ThisPoint"); } }
        private int Flat { get { return ((short)Get("ThisSet") - 1) * NumPoints + (short)Get("ThisPoint"); } }

        private object Get(string name)
        {
            object value;
            if (values.TryGetValue(name, out value))
                return value;
            Type type = Properties[name].PropertyType;
            return type == typeof(string) ? "" : type.IsValueType ? Activator.CreateInstance(type) : null;
        }

        private void Set(string name, object value)
        {
            values[name] = value;
        }

        private T Item<T>(string array, int index)
        {
            SortedDictionary<int, object> items;
            object value;
            if (arrays.TryGetValue(array, out items) && items.TryGetValue(index, out value))
                return (T)value;
            Type type = ItemTypes[array];
            return (T)(type == typeof(string) ? "" : Activator.CreateInstance(type));
        }

        private void SetItem(string array, int index, object value)
        {
            SortedDictionary<int, object> items;
            if (!arrays.TryGetValue(array, out items))
                arrays[array] = items = new SortedDictionary<int, object>();
            items[index] = Convert.ChangeType(value, ItemTypes[array], CultureInfo.InvariantCulture);
        }

        bool _DGraph.Enabled { get { return Enabled; } set { Enabled = value; } }
        int _DGraph.hWnd { get { return Handle.ToInt32(); } set { } }

        /// <summary>With AutoInc on, each value set moves to the next point, and after the last point to the next set.</summary>
        object _DGraph.GraphData
        {
            get { return Item<object>("GraphData", Flat); }
            set
            {
                SetItem("GraphData", Flat, value);
                if ((AutoIncConstants)Get("AutoInc") == AutoIncConstants.graphOff)
                    return;
                short point = (short)(CurrentPoint + 1), set = (short)Get("ThisSet");
                if (point > NumPoints)
                {
                    point = 1;
                    set = (short)(set % NumSets + 1);
                }
                values["ThisPoint"] = point;
                values["ThisSet"] = set;
            }
        }

        /// <summary>All values at once: points tab-separated, one line per set.</summary>
        string _DGraph.QuickData
        {
            get
            {
                List<string> lines = new List<string>();
                for (int set = 0; set < NumSets; set++)
                {
                    List<string> line = new List<string>();
                    for (int point = 1; point <= NumPoints; point++)
                        line.Add(Item<float>("GraphData", set * NumPoints + point).ToString(CultureInfo.InvariantCulture));
                    lines.Add(string.Join("\t", line.ToArray()));
                }
                return string.Join("\r\n", lines.ToArray());
            }
            set
            {
                string[] lines = value.Replace("\r\n", "\n").Split('\n');
                int points = 1;
                foreach (string line in lines)
                    points = Math.Max(points, line.Split('\t').Length);
                arrays.Remove("GraphData");
                values["NumSets"] = (short)lines.Length;
                values["NumPoints"] = (short)points;
                for (int set = 0; set < lines.Length; set++)
                {
                    string[] cells = lines[set].Split('\t');
                    for (int point = 0; point < cells.Length; point++)
                    {
                        float number;
                        float.TryParse(cells[point], NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out number);
                        SetItem("GraphData", set * points + point + 1, number);
                    }
                }
            }
        }

        string _DGraph._QuickData
        {
            get { return ((_DGraph)this).QuickData; }
            set { ((_DGraph)this).QuickData = value; }
        }

        DataResetConstants _DGraph.DataReset
        {
            get { return (DataResetConstants)Get("DataReset"); }
            set
            {
                values["DataReset"] = value;
                int n = (int)value;
                if (value == DataResetConstants.gsrSaveDataImmed)
                    saved = Copy(arrays);
                else if (value == DataResetConstants.gsrRestoreDataImmed && saved != null)
                    arrays = Copy(saved);
                else if (n == 9)
                    arrays.Clear();
                else if (n > 0 && n < ResetArrays.Length)
                    foreach (string array in ResetArrays[n])
                        arrays.Remove(array);
            }
        }

        private static Dictionary<string, SortedDictionary<int, object>> Copy(Dictionary<string, SortedDictionary<int, object>> from)
        {
            Dictionary<string, SortedDictionary<int, object>> copy = new Dictionary<string, SortedDictionary<int, object>>();
            foreach (KeyValuePair<string, SortedDictionary<int, object>> array in from)
                copy[array.Key] = new SortedDictionary<int, object>(array.Value);
            return copy;
        }

        /// <summary>
        /// Setting DrawMode acts: draw, blit, clear, rotate and update repaint; copy puts the picture on the
        /// clipboard; write (and transparent write) saves it to ImageFile; 9 reads the settings of GraphName from
        /// GraphFile, 10 writes them there and 11 writes them with the data. Printing and image maps do nothing here.
        /// </summary>
        DrawModeConstants _DGraph.DrawMode
        {
            get { return (DrawModeConstants)Get("DrawMode"); }
            set
            {
                values["DrawMode"] = value;
                switch ((int)value)
                {
                    case 1: case 2: case 3: case 7: case 8:
                        Invalidate();
                        break;
                    case 4:
                        using (Bitmap picture = Picture())
                            Clipboard.SetImage(picture);
                        break;
                    case 6: case 14:
                        WriteImage((string)Get("ImageFile"));
                        break;
                    case 9:
                        ReadSettings();
                        Invalidate();
                        break;
                    case 10: case 11:
                        WriteSettings((int)value == 11);
                        break;
                }
            }
        }

        private Bitmap Picture()
        {
            Bitmap picture = new Bitmap(Math.Max(Width, 320), Math.Max(Height, 200));
            using (Graphics g = Graphics.FromImage(picture))
            {
                g.Clear(BackColor);
                Render(g, new Rectangle(System.Drawing.Point.Empty, picture.Size));
            }
            return picture;
        }

        private void WriteImage(string file)
        {
            if (string.IsNullOrEmpty(file))
                return;
            string extension = Path.GetExtension(file).ToLowerInvariant();
            ImageFormat format = extension == ".png" ? ImageFormat.Png : extension == ".jpg" || extension == ".jpeg" ? ImageFormat.Jpeg
                : extension == ".gif" ? ImageFormat.Gif : ImageFormat.Bmp;
            using (Bitmap picture = Picture())
                picture.Save(file, format);
        }

        private string Section { get { string name = (string)Get("GraphName"); return name.Length > 0 ? name : "Graph"; } }

        /// <summary>
        /// Writes the settings as key=value lines in the [GraphName] section of GraphFile, an INI file: the
        /// section's other keys and the file's other sections stay as they were.
        /// </summary>
        private void WriteSettings(bool withData)
        {
            Dictionary<string, string> settings = new Dictionary<string, string>();
            foreach (PropertyInfo property in Properties.Values)
                if (!NotSettings.Contains(property.Name) && property.PropertyType != typeof(object))
                    settings[property.Name] = Setting(Get(property.Name));
            settings["LabelText"] = Joined("LabelText");
            settings["LegendText"] = Joined("LegendText");
            if (withData)
            {
                settings["NumSets"] = NumSets.ToString();
                settings["NumPoints"] = NumPoints.ToString();
                settings["GraphData"] = Joined("GraphData");
            }
            string file = (string)Get("GraphFile");
            List<string> lines = File.Exists(file) ? new List<string>(File.ReadAllLines(file)) : new List<string>();
            int start = lines.FindIndex(l => l.Trim().Equals("[" + Section + "]", StringComparison.OrdinalIgnoreCase));
            if (start < 0)
            {
                lines.Add("[" + Section + "]");
                start = lines.Count - 1;
            }
            int end = start + 1;
            while (end < lines.Count && !lines[end].TrimStart().StartsWith("["))
            {
                int eq = lines[end].IndexOf('=');
                if (eq > 0 && settings.ContainsKey(lines[end].Substring(0, eq).Trim()))
                    lines.RemoveAt(end);
                else
                    end++;
            }
            List<string> added = new List<string>();
            foreach (KeyValuePair<string, string> setting in settings)
                added.Add(setting.Key + "=" + setting.Value);
            lines.InsertRange(start + 1, added);
            File.WriteAllLines(file, lines.ToArray());
        }

        /// <summary>Reads back what WriteSettings wrote; keys it does not know are left to their writers.</summary>
        private void ReadSettings()
        {
            string file = (string)Get("GraphFile");
            if (!File.Exists(file))
                return;
            bool inSection = false;
            foreach (string line in File.ReadAllLines(file))
            {
                string trimmed = line.Trim();
                if (trimmed.StartsWith("["))
                {
                    inSection = trimmed.Equals("[" + Section + "]", StringComparison.OrdinalIgnoreCase);
                    continue;
                }
                int eq = line.IndexOf('=');
                if (!inSection || eq <= 0)
                    continue;
                string key = line.Substring(0, eq).Trim(), value = line.Substring(eq + 1);
                PropertyInfo property;
                if (key == "LabelText" || key == "LegendText" || key == "GraphData")
                    Split(key, value);
                else if (Properties.TryGetValue(key, out property) && property.PropertyType != typeof(object)
                    && (!NotSettings.Contains(key) || key == "NumSets" || key == "NumPoints"))
                    values[key] = Parse(value, property.PropertyType);
            }
        }

        private static string Setting(object value)
        {
            if (value is Enum)
                return Convert.ToInt32(value).ToString();
            return Convert.ToString(value, CultureInfo.InvariantCulture);
        }

        private static object Parse(string text, Type type)
        {
            if (type.IsEnum)
                return Enum.ToObject(type, int.Parse(text, CultureInfo.InvariantCulture));
            return Convert.ChangeType(text, type, CultureInfo.InvariantCulture);
        }

        /// <summary>An array as index:value pairs joined by tabs.</summary>
        private string Joined(string array)
        {
            List<string> items = new List<string>();
            SortedDictionary<int, object> stored;
            if (arrays.TryGetValue(array, out stored))
                foreach (KeyValuePair<int, object> item in stored)
                    items.Add(item.Key + ":" + Setting(item.Value));
            return string.Join("\t", items.ToArray());
        }

        private void Split(string array, string text)
        {
            arrays.Remove(array);
            foreach (string item in text.Split('\t'))
            {
                int colon = item.IndexOf(':');
                if (colon > 0)
                    SetItem(array, int.Parse(item.Substring(0, colon)), item.Substring(colon + 1));
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Render(e.Graphics, ClientRectangle);
        }

        /// <summary>
        /// Title on top, legend on the right; pies show the first set, line graphs one line per set, every other
        /// type one bar per set at each point, labelled below. Each bar, slice or point is kept as a hot spot.
        /// </summary>
        private void Render(Graphics g, Rectangle bounds)
        {
            foreach (KeyValuePair<GraphicsPath, Point> hit in hits)
                hit.Key.Dispose();
            hits.Clear();
            int sets = Math.Max((int)NumSets, 1), points = Math.Max((int)NumPoints, 1);
            GraphTypeConstants type = (GraphTypeConstants)Get("GraphType");
            bool pie = type == GraphTypeConstants.graphPie2D || type == GraphTypeConstants.gphPie3D;
            string title = (string)Get("GraphTitle");
            int top = bounds.Top + 4;
            if (title.Length > 0)
            {
                SizeF size = g.MeasureString(title, Font);
                g.DrawString(title, Font, Brushes.Black, bounds.Left + (bounds.Width - size.Width) / 2, top);
                top += (int)size.Height + 4;
            }
            int legends = pie ? points : sets, legendWidth = 0;
            for (int i = 1; i <= legends; i++)
            {
                string legend = Item<string>("LegendText", i);
                if (legend.Length == 0)
                    continue;
                legendWidth = Math.Max(legendWidth, (int)g.MeasureString(legend, Font).Width + 20);
                int y = top + (i - 1) * (Font.Height + 2);
                using (Brush brush = new SolidBrush(Colors[(i - 1) % Colors.Length]))
                    g.FillRectangle(brush, bounds.Right - legendWidth, y + 2, 10, 10);
                g.DrawString(legend, Font, Brushes.Black, bounds.Right - legendWidth + 14, y);
            }
            Rectangle plot = Rectangle.FromLTRB(bounds.Left + 40, top, bounds.Right - legendWidth - 8, bounds.Bottom - Font.Height - 8);
            if (plot.Width < 10 || plot.Height < 10)
                return;
            if (pie)
            {
                float total = 0;
                for (int p = 1; p <= points; p++)
                    total += Math.Abs(Item<float>("GraphData", p));
                int side = Math.Min(plot.Width, plot.Height);
                Rectangle circle = new Rectangle(plot.Left + (plot.Width - side) / 2, plot.Top, side, side);
                float angle = -90;
                for (int p = 1; p <= points && total > 0; p++)
                {
                    float sweep = 360 * Math.Abs(Item<float>("GraphData", p)) / total;
                    GraphicsPath slice = new GraphicsPath();
                    slice.AddPie(circle, angle, sweep);
                    Fill(g, slice, (p - 1) % Colors.Length, 1, p);
                    angle += sweep;
                }
                return;
            }
            float max = 0, min = 0;
            for (int i = 1; i <= sets * points; i++)
            {
                max = Math.Max(max, Item<float>("GraphData", i));
                min = Math.Min(min, Item<float>("GraphData", i));
            }
            if (max == min)
                max = min + 1;
            Func<float, float> y0 = v => plot.Bottom - (v - min) * plot.Height / (max - min);
            g.DrawLine(Pens.Gray, plot.Left, plot.Top, plot.Left, plot.Bottom);
            g.DrawLine(Pens.Gray, plot.Left, y0(0), plot.Right, y0(0));
            g.DrawString(max.ToString("G4"), Font, Brushes.Black, bounds.Left + 2, plot.Top);
            float slot = (float)plot.Width / points;
            bool line = type == GraphTypeConstants.gphLine || type == GraphTypeConstants.graphLogLin;
            for (int p = 1; p <= points; p++)
            {
                float x = plot.Left + (p - 1) * slot;
                g.DrawString(Item<string>("LabelText", p), Font, Brushes.Black, new RectangleF(x, plot.Bottom + 2, slot, Font.Height + 4));
                for (int s = 1; s <= sets; s++)
                {
                    float v = Item<float>("GraphData", (s - 1) * points + p), y = y0(v);
                    GraphicsPath shape = new GraphicsPath();
                    if (line)
                    {
                        float cx = x + slot / 2;
                        if (p > 1)
                            using (Pen pen = new Pen(Colors[(s - 1) % Colors.Length], 2))
                                g.DrawLine(pen, cx - slot, y0(Item<float>("GraphData", (s - 1) * points + p - 1)), cx, y);
                        shape.AddRectangle(new RectangleF(cx - 3, y - 3, 6, 6));
                    }
                    else
                    {
                        float width = slot * 0.8f / sets;
                        shape.AddRectangle(RectangleF.FromLTRB(x + slot * 0.1f + (s - 1) * width, Math.Min(y, y0(0)), x + slot * 0.1f + s * width, Math.Max(y, y0(0))));
                    }
                    Fill(g, shape, (s - 1) % Colors.Length, s, p);
                }
            }
        }

        private void Fill(Graphics g, GraphicsPath shape, int color, int set, int point)
        {
            using (Brush brush = new SolidBrush(Colors[color]))
                g.FillPath(brush, shape);
            hits.Add(new KeyValuePair<GraphicsPath, Point>(shape, new Point(set, point)));
        }

        /// <summary>The set (X) and point (Y) of the hot spot at a position, or an empty point.</summary>
        private Point HitAt(Point location)
        {
            foreach (KeyValuePair<GraphicsPath, Point> hit in hits)
                if (hit.Key.IsVisible(location))
                    return hit.Value;
            return System.Drawing.Point.Empty;
        }

        private bool Hot { get { return (HotConstants)Get("Hot") != HotConstants.gphNotHot; } }

        /// <summary>Over a hot spot of a hot graph, HotTrack tells where (Y counted up from the bottom) and what is there.</summary>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            foreach (_DGraphEvents sink in Sinks<_DGraphEvents>())
                sink.MouseMove(Button(e.Button), Shift(), e.X, e.Y);
            Point hit = HitAt(e.Location);
            if (!Hot || hit.IsEmpty)
                return;
            double trackX = e.X, trackY = Height - e.Y, dataX = hit.Y, dataY = Item<float>("GraphData", (hit.X - 1) * NumPoints + hit.Y);
            short set = (short)hit.X, point = (short)hit.Y;
            foreach (_DGraphEvents sink in Sinks<_DGraphEvents>())
                sink.HotTrack(ref trackX, ref trackY, ref dataX, ref dataY, ref set, ref point);
        }

        /// <summary>A press on a hot spot of a hot graph raises HotHit with its set and point.</summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            foreach (_DGraphEvents sink in Sinks<_DGraphEvents>())
                sink.MouseDown(Button(e.Button), Shift(), e.X, e.Y);
            Point hit = HitAt(e.Location);
            if (!Hot || hit.IsEmpty)
                return;
            short set = (short)hit.X, point = (short)hit.Y;
            foreach (_DGraphEvents sink in Sinks<_DGraphEvents>())
                sink.HotHit(ref set, ref point);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            foreach (_DGraphEvents sink in Sinks<_DGraphEvents>())
                sink.MouseUp(Button(e.Button), Shift(), e.X, e.Y);
        }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            foreach (_DGraphEvents sink in Sinks<_DGraphEvents>())
                sink.Click();
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            foreach (_DGraphEvents sink in Sinks<_DGraphEvents>())
                sink.DblClick();
        }
    }
}
