// Stand-in for the DynamiCube ActiveX control: a plain cube that keeps its fields, record source and layout,
// saves and loads that layout, paints its axes and raises the mouse and error events to its host.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using System.Xml;

namespace DynamiCubeLib
{
    /// <summary>
    /// Found by the AxDCube wrapper's clsid. It holds no data engine: the OLE DB record source is kept but not
    /// queried, so the cube has no rows or columns and asking for a heading, value or column width throws.
    /// </summary>
    [Guid("65afbf24-ac0f-416c-b676-bc08d4a7b450")]
    public class DCube : AxHostStandIn.StandInControl, IDCube
    {
        private readonly List<Field> fields = new List<Field>();
        private readonly List<KeyValuePair<Rectangle, Field>> buttons = new List<KeyValuePair<Rectangle, Field>>();
        private Point mouse;

        public DCube() : base(typeof(IDCubeEvents))
        {
            HeaderCaption = "DynamiCube";
            BackColor = SystemColors.Window;
            Fields = new Fields(fields, null, Invalidate);
            DataFields = new Fields(fields, OrientationConstants.orData, Invalidate);
            RowFields = new Fields(fields, OrientationConstants.orRow, Invalidate);
            ColFields = new Fields(fields, OrientationConstants.orColumn, Invalidate);
            PageFields = new Fields(fields, OrientationConstants.orPage, Invalidate);
        }

        public Fields Fields { get; private set; }
        public Fields DataFields { get; private set; }
        public Fields RowFields { get; private set; }
        public Fields ColFields { get; private set; }
        public Fields PageFields { get; private set; }
        /// <summary>
        /// Fixed at 0 here, unlike the real cube, which reports the rows and columns of the data it
        /// has loaded.
        /// </summary>
        public int RowCount { get { return 0; } }
        public int ColCount { get { return 0; } }
        public int SelStartRow { get; set; }
        public int SelEndRow { get; set; }
        public int SelStartCol { get; set; }
        public int SelEndCol { get; set; }
        public string HeaderCaption { get; set; }
        public string DCConnect { get; set; }
        public string DCRecordSource { get; set; }
        public bool AutoDataRefresh { get; set; }
        public PrtOrientation PrinterOrientation { get; set; }
        public bool PrinterSizeToFit { get; set; }

        public int GetRowDepth(int row) { return None<int>(row, RowCount); }
        public int GetColDepth(int col) { return None<int>(col, ColCount); }
        public int GetMaxRowDepth() { return 0; }
        public int GetMaxColDepth() { return 0; }
        public int GetNextRow(int row) { return row + 1; }
        public int GetNextCol(int col) { return col + 1; }
        public object RowHeading(int row, int depth) { return None<object>(row, RowCount); }
        public object ColHeading(int col, int depth) { return None<object>(col, ColCount); }
        public object DataValue(int row, int col) { return None<object>(row, RowCount); }
        public int ColWidth(int col) { return None<int>(col, ColCount); }
        public Field GetDataFieldFromColumn(int col) { return None<Field>(col, ColCount); }

        private static T None<T>(int index, int count)
        {
            throw new ArgumentOutOfRangeException("index", index, "The cube holds " + count + " rows or columns.");
        }

        /// <summary>The field button under the last mouse position, by axis; elsewhere the data area.</summary>
        public HitRecord CalcHit()
        {
            foreach (KeyValuePair<Rectangle, Field> button in buttons)
            {
                if (!button.Key.Contains(mouse))
                    continue;
                Field f = button.Value;
                switch (f.Orientation)
                {
                    case OrientationConstants.orRow: return new HitRecord(HAArea.renRowGrid, f.Position, -1, f);
                    case OrientationConstants.orColumn: return new HitRecord(HAArea.renColGrid, -1, f.Position, f);
                    case OrientationConstants.orPage: return new HitRecord(HAArea.renPageGrid, -1, f.Position, f);
                    default: return new HitRecord(HAArea.renNone, -1, -1, f);
                }
            }
            // A hit in the data area reports the selection start rather than the cell under the
            // pointer, as the real control would, since this cube has no cells.
            return new HitRecord(ClientRectangle.Contains(mouse) ? HAArea.renData : HAArea.renNone, SelStartRow, SelStartCol, null);
        }

        /// <summary>Without a record source the Error event is raised, and shown unless its handler cancels that.</summary>
        public void RefreshData()
        {
            if (string.IsNullOrEmpty(DCRecordSource))
                RaiseError(1005, "No record source is set.");
            Invalidate();
        }

        private void RaiseError(short number, string text)
        {
            ReturnString description = new ReturnString { Value = text };
            ReturnBool cancelDisplay = new ReturnBool();
            foreach (IDCubeEvents sink in Sinks<IDCubeEvents>())
                sink.Error(number, description, 0, "DynamiCube", "", 0, cancelDisplay);
            if (!cancelDisplay.Value)
                MessageBox.Show(description.Value, "DynamiCube");
        }

        public void Save(string fileName, SaveOptions options)
        {
            XmlWriterSettings settings = new XmlWriterSettings { Indent = true };
            using (XmlWriter w = XmlWriter.Create(fileName, settings))
            {
                w.WriteStartElement("DynamiCube");
                w.WriteAttributeString("HeaderCaption", HeaderCaption ?? "");
                w.WriteAttributeString("DCConnect", DCConnect ?? "");
                w.WriteAttributeString("DCRecordSource", DCRecordSource ?? "");
                w.WriteAttributeString("PrinterOrientation", ((int)PrinterOrientation).ToString());
                w.WriteAttributeString("PrinterSizeToFit", PrinterSizeToFit.ToString());
                foreach (Field f in fields)
                {
                    w.WriteStartElement("Field");
                    w.WriteAttributeString("Name", f.Name);
                    w.WriteAttributeString("VarName", f.VarName ?? "");
                    w.WriteAttributeString("Caption", f.Caption ?? "");
                    w.WriteAttributeString("Orientation", ((int)f.Orientation).ToString());
                    w.WriteAttributeString("Position", f.Position.ToString());
                    w.WriteAttributeString("DataType", ((int)f.DataType).ToString());
                    w.WriteAttributeString("NumberFormat", f.NumberFormat ?? "");
                    w.WriteAttributeString("AggregateFunc", ((int)f.AggregateFunc).ToString());
                    w.WriteAttributeString("DisplayAs", ((int)f.DisplayAs).ToString());
                    w.WriteAttributeString("RankOn", f.RankOn.ToString());
                    w.WriteAttributeString("RankStyle", ((int)f.RankStyle).ToString());
                    w.WriteAttributeString("SortType", ((int)f.SortType).ToString());
                    w.WriteAttributeString("Calculated", f.Calculated.ToString());
                    w.WriteAttributeString("Visible", f.Visible.ToString());
                    w.WriteAttributeString("GroupFooterCaption", f.GroupFooterCaption ?? "");
                    w.WriteAttributeString("GroupFooterVisible", f.GroupFooterVisible.ToString());
                    w.WriteAttributeString("Width", f.Width.ToString());
                    w.WriteEndElement();
                }
                w.WriteEndElement();
            }
        }

        /// <summary>Replaces the fields and settings with those of a layout written by Save.</summary>
        public void Load(string fileName)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(fileName);
            XmlElement root = doc.DocumentElement;
            if (root.Name != "DynamiCube")
                throw new InvalidDataException(fileName + " holds no DynamiCube layout.");
            fields.Clear();
            HeaderCaption = root.GetAttribute("HeaderCaption");
            DCConnect = root.GetAttribute("DCConnect");
            DCRecordSource = root.GetAttribute("DCRecordSource");
            PrinterOrientation = (PrtOrientation)int.Parse(root.GetAttribute("PrinterOrientation"));
            PrinterSizeToFit = bool.Parse(root.GetAttribute("PrinterSizeToFit"));
            foreach (XmlElement e in root.GetElementsByTagName("Field"))
            {
                Field f = Fields.Add(e.GetAttribute("Name"), e.GetAttribute("VarName"), (OrientationConstants)int.Parse(e.GetAttribute("Orientation")));
                f.Position = int.Parse(e.GetAttribute("Position"));
                f.Caption = e.GetAttribute("Caption");
                f.DataType = (DataTypeConstants)int.Parse(e.GetAttribute("DataType"));
                f.NumberFormat = e.GetAttribute("NumberFormat");
                f.AggregateFunc = (AggregateFunctions)int.Parse(e.GetAttribute("AggregateFunc"));
                f.DisplayAs = (DisplayTypes)int.Parse(e.GetAttribute("DisplayAs"));
                f.RankOn = short.Parse(e.GetAttribute("RankOn"));
                f.RankStyle = (RankStyle)int.Parse(e.GetAttribute("RankStyle"));
                f.SortType = (SortType)int.Parse(e.GetAttribute("SortType"));
                f.Calculated = bool.Parse(e.GetAttribute("Calculated"));
                f.Visible = bool.Parse(e.GetAttribute("Visible"));
                f.GroupFooterCaption = e.GetAttribute("GroupFooterCaption");
                f.GroupFooterVisible = bool.Parse(e.GetAttribute("GroupFooterVisible"));
                f.Width = int.Parse(e.GetAttribute("Width"));
            }
            Invalidate();
        }

        /// <summary>No printer is driven here; printing, its preview and the property sheets do nothing.</summary>
        public void Print(bool prompt, int fromPage, int toPage) { }
        public void PrintPreview() { }
        public void PropSheet(int page) { }

        /// <summary>Writes the cube as it shows: caption, then one line of field captions per axis, tab-separated.</summary>
        public void ExportToExcel(string fileName, bool headings, bool pageFields, bool totals, bool formats)
        {
            // The headings, totals and formats arguments are ignored and the file is plain
            // tab-separated text of field captions, where the real control writes the cube's grid,
            // values included, for Excel.
            StringBuilder text = new StringBuilder(HeaderCaption).AppendLine();
            foreach (Fields axis in Axes(pageFields))
                text.AppendLine(string.Join("\t", Captions(axis).ToArray()));
            File.WriteAllText(fileName, text.ToString());
        }

        public void ExportToHTML(string fileName, bool headings, bool pageFields, bool totals, bool formats)
        {
            // As in the Excel export, only field captions go out, with no data cells, and
            // headings, totals and formats are not consulted, unlike the real control's table of
            // the grid.
            StringBuilder html = new StringBuilder("<html><body><table border=\"1\"><caption>")
                .Append(System.Security.SecurityElement.Escape(HeaderCaption)).Append("</caption>");
            foreach (Fields axis in Axes(pageFields))
            {
                html.Append("<tr>");
                foreach (string caption in Captions(axis))
                    html.Append("<th>").Append(System.Security.SecurityElement.Escape(caption)).Append("</th>");
                html.Append("</tr>");
            }
            File.WriteAllText(fileName, html.Append("</table></body></html>").ToString());
        }

        private IEnumerable<Fields> Axes(bool pageFields)
        {
            if (pageFields)
                yield return PageFields;
            yield return ColFields;
            yield return RowFields;
            yield return DataFields;
        }

        private static List<string> Captions(Fields axis)
        {
            List<string> captions = new List<string>();
            foreach (Field f in axis)
                captions.Add(f.Caption);
            return captions;
        }

        /// <summary>Paints the caption and one bar of field buttons per axis: page, column, row, data.</summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            // Only the caption and field buttons are drawn, with no grid of headings or values as
            // the real control paints.
            base.OnPaint(e);
            buttons.Clear();
            Graphics g = e.Graphics;
            int line = Font.Height + 6;
            g.DrawString(HeaderCaption, Font, SystemBrushes.WindowText, 4, 3);
            int y = line;
            foreach (Fields axis in Axes(true))
            {
                int x = 4;
                foreach (Field f in axis)
                {
                    Rectangle r = new Rectangle(x, y, (int)g.MeasureString(f.Caption, Font).Width + 10, line - 4);
                    g.FillRectangle(SystemBrushes.Control, r);
                    g.DrawRectangle(SystemPens.ControlDark, r);
                    g.DrawString(f.Caption, Font, SystemBrushes.ControlText, r.X + 5, r.Y + 2);
                    buttons.Add(new KeyValuePair<Rectangle, Field>(r, f));
                    x = r.Right + 4;
                }
                y += line;
            }
        }

        /// <summary>
        /// Of the cube's events only the mouse events, Click, DblClick and Error are raised here;
        /// the key, selection, query and load events never fire, unlike the real control.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            mouse = e.Location;
            foreach (IDCubeEvents sink in Sinks<IDCubeEvents>())
                sink.MouseDown(Button(e.Button), Shift(), e.X, e.Y);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            mouse = e.Location;
            foreach (IDCubeEvents sink in Sinks<IDCubeEvents>())
                sink.MouseMove(Button(e.Button), Shift(), e.X, e.Y);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            foreach (IDCubeEvents sink in Sinks<IDCubeEvents>())
                sink.MouseUp(Button(e.Button), Shift(), e.X, e.Y);
        }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            foreach (IDCubeEvents sink in Sinks<IDCubeEvents>())
                sink.Click();
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            foreach (IDCubeEvents sink in Sinks<IDCubeEvents>())
                sink.DblClick();
        }
    }
}
