// Stand-in for the DynamiCube ActiveX library (DynamiCubeLib interop): the types the program and its AxDCube wrapper use.
using System;
using System.Collections;
using System.Collections.Generic;

namespace DynamiCubeLib
{
    /// <summary>The cube control as its wrapper reaches it; only the members the program calls.</summary>
    public interface IDCube
    {
        Fields Fields { get; }
        Fields DataFields { get; }
        Fields RowFields { get; }
        Fields ColFields { get; }
        Fields PageFields { get; }
        int RowCount { get; }
        int ColCount { get; }
        int SelStartRow { get; set; }
        int SelEndRow { get; set; }
        int SelStartCol { get; set; }
        int SelEndCol { get; set; }
        string HeaderCaption { get; set; }
        string DCConnect { get; set; }
        string DCRecordSource { get; set; }
        bool AutoDataRefresh { get; set; }
        PrtOrientation PrinterOrientation { get; set; }
        bool PrinterSizeToFit { get; set; }
        int GetRowDepth(int row);
        int GetColDepth(int col);
        int GetMaxRowDepth();
        int GetMaxColDepth();
        int GetNextRow(int row);
        int GetNextCol(int col);
        object RowHeading(int row, int depth);
        object ColHeading(int col, int depth);
        object DataValue(int row, int col);
        int ColWidth(int col);
        Field GetDataFieldFromColumn(int col);
        HitRecord CalcHit();
        void RefreshData();
        void Load(string fileName);
        void Save(string fileName, SaveOptions options);
        void Print(bool prompt, int fromPage, int toPage);
        void PrintPreview();
        void PropSheet(int page);
        void ExportToExcel(string fileName, bool headings, bool pageFields, bool totals, bool formats);
        void ExportToHTML(string fileName, bool headings, bool pageFields, bool totals, bool formats);
    }

    /// <summary>The events the cube raises to its host, in the form the AxDCube multicaster takes them.</summary>
    public interface IDCubeEvents
    {
        void SelChange();
        void KeyPress(ReturnInteger keyAscii);
        void KeyDown(ReturnInteger keyCode, short shift);
        void KeyUp(ReturnInteger keyCode, short shift);
        void Click();
        void DblClick();
        void MouseDown(short button, short shift, int x, int y);
        void MouseMove(short button, short shift, int x, int y);
        void MouseUp(short button, short shift, int x, int y);
        void FetchAttributes(Attrib cellAttrib);
        void Error(short number, ReturnString description, int scode, string source, string helpFile, int helpContext, ReturnBool cancelDisplay);
        void QueryCompleted();
        void Pivot();
        void Filter();
        void LoadCompleted();
        void FetchData();
        void Expand(bool isExpanding, bool isRow);
        void LoadProgress(int recordIndex, ReturnBool cancelLoad);
        void InvalidFilter();
        void BeforeQuery(ref string sql);
    }

    public enum OrientationConstants { orHidden = 0, orRow = 1, orColumn = 2, orPage = 3, orData = 4 }

    /// <summary>1 and 2 are the values the program writes to its log for string and number fields.</summary>
    public enum DataTypeConstants { ctString = 1, ctNumber = 2 }

    /// <summary>Stored and given back as numbers only; the program names none of their values.</summary>
    public enum AggregateFunctions { }
    public enum DisplayTypes { }
    public enum RankStyle { }
    public enum SortType { }

    public enum PrtOrientation { ORIENT_DEFAULT = 0, PORTRAIT = 1, LANDSCAPE = 2 }

    public enum SaveOptions { SAVE_FULL = 0 }

    /// <summary>The part of the cube a hit record lies in; the data cells are DATA_AREA of enum_DataArea as well.</summary>
    public enum HAArea { renNone = 0, renData = 1, renColRowField = 2, renRowColField = 3, renColGrid = 4, renRowGrid = 5, renPageGrid = 6 }

    public enum enum_DataArea { DATA_AREA = 1 }

    /// <summary>One field of the cube: its place (orientation and position) and how its values show.</summary>
    public class Field
    {
        internal readonly Fields owner;
        private OrientationConstants orientation;

        internal Field(Fields owner, string name, string varName, OrientationConstants orientation)
        {
            this.owner = owner;
            Name = name;
            VarName = varName;
            Caption = name;
            this.orientation = orientation;
            Position = owner.CountOn(orientation);
            DataType = DataTypeConstants.ctString;
            Visible = true;
            GroupFooterCaption = "Total";
            GroupFooterVisible = true;
            NumberFormat = "";
            Width = 100;
            DataItems = new DataItems();
        }

        public string Name { get; private set; }
        public string VarName { get; private set; }
        public string Caption { get; set; }
        public DataTypeConstants DataType { get; set; }
        public int Position { get; internal set; }
        public string GroupFooterCaption { get; set; }
        public bool GroupFooterVisible { get; set; }
        public bool Calculated { get; set; }
        public AggregateFunctions AggregateFunc { get; set; }
        public DisplayTypes DisplayAs { get; set; }
        public string NumberFormat { get; set; }
        public short RankOn { get; set; }
        public RankStyle RankStyle { get; set; }
        public SortType SortType { get; set; }
        public bool Visible { get; set; }
        public int Width { get; set; }
        public DataItems DataItems { get; private set; }

        /// <summary>Moving a field to another axis puts it last there and closes the gap it leaves.</summary>
        public OrientationConstants Orientation
        {
            get { return orientation; }
            set
            {
                if (value == orientation)
                    return;
                owner.Close(orientation, Position);
                Position = owner.CountOn(value);
                orientation = value;
                owner.Changed();
            }
        }

        public void ShowDetail(bool show)
        {
            owner.Changed();
        }
    }

    /// <summary>
    /// The cube's fields, or one axis of them: Fields holds all, DataFields, RowFields, ColFields and PageFields
    /// show those of one orientation in position order; adding or deleting on an axis changes the cube.
    /// </summary>
    public class Fields : IEnumerable
    {
        private readonly List<Field> all;
        private readonly OrientationConstants? axis;
        private readonly Action changed;

        internal Fields(List<Field> all, OrientationConstants? axis, Action changed)
        {
            this.all = all;
            this.axis = axis;
            this.changed = changed;
        }

        private List<Field> Items
        {
            get
            {
                if (axis == null)
                    return all;
                List<Field> items = all.FindAll(f => f.Orientation == axis.Value);
                items.Sort((a, b) => a.Position.CompareTo(b.Position));
                return items;
            }
        }

        public int Count { get { return Items.Count; } }

        /// <summary>By index from 0 or by name; an unknown name or index throws as the control's collection does.</summary>
        public Field Item(object index)
        {
            List<Field> items = Items;
            string name = index as string;
            if (name == null)
                return items[Convert.ToInt32(index)];
            Field found = items.Find(f => string.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase));
            if (found == null)
                throw new ArgumentException("No field named " + name + ".");
            return found;
        }

        public Field ItemByPosition(short position)
        {
            Field found = Items.Find(f => f.Position == position);
            if (found == null)
                throw new ArgumentOutOfRangeException("position");
            return found;
        }

        public Field Add(string name, string varName, OrientationConstants orientation)
        {
            Field field = new Field(this, name, varName, orientation);
            all.Add(field);
            changed();
            return field;
        }

        public void Delete(object index)
        {
            Field field = Item(index);
            all.Remove(field);
            Close(field.Orientation, field.Position);
            changed();
        }

        public IEnumerator GetEnumerator()
        {
            return Items.GetEnumerator();
        }

        internal int CountOn(OrientationConstants orientation)
        {
            return all.FindAll(f => f.Orientation == orientation).Count;
        }

        internal void Close(OrientationConstants orientation, int position)
        {
            foreach (Field f in all)
                if (f.Orientation == orientation && f.Position > position)
                    f.Position--;
        }

        internal void Changed()
        {
            changed();
        }
    }

    /// <summary>One value of a field; hiding it filters the cube.</summary>
    public class DataItem
    {
        public DataItem(string name)
        {
            Name = name;
            Caption = name;
            Visible = true;
        }

        public string Name { get; private set; }
        public string Caption { get; set; }
        public bool Visible { get; set; }
    }

    public class DataItems : IEnumerable
    {
        private readonly List<DataItem> items = new List<DataItem>();

        public int Count { get { return items.Count; } }

        public DataItem Item(object index)
        {
            string name = index as string;
            if (name == null)
                return items[Convert.ToInt32(index)];
            DataItem found = items.Find(d => d.Name == name);
            if (found == null)
                throw new ArgumentException("No data item named " + name + ".");
            return found;
        }

        public IEnumerator GetEnumerator()
        {
            return items.GetEnumerator();
        }
    }

    /// <summary>What lies under the mouse: the area, the row and column there, and the field whose heading it is.</summary>
    public class HitRecord
    {
        public HitRecord(HAArea area, int row, int column, Field field)
        {
            Area = area;
            Row = row;
            Column = column;
            Field = field;
        }

        public HAArea Area { get; private set; }
        public int Row { get; private set; }
        public int Column { get; private set; }
        public Field Field { get; private set; }
    }

    /// <summary>A data cell's value and colours, handed to the host before the cell is painted.</summary>
    public class Attrib
    {
        public int DataFieldIndex { get; set; }
        public object Value { get; set; }
        public int BackColor { get; set; }
        public int ForeColor { get; set; }
    }

    /// <summary>A value an event handler may change for the control to read back.</summary>
    public class ReturnInteger
    {
        public short Value { get; set; }
    }

    public class ReturnBool
    {
        public bool Value { get; set; }
    }

    public class ReturnString
    {
        public string Value { get; set; }
    }
}
