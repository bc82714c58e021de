// Stand-in for the ComponentOne C1FlexGrid control (C1.Win.C1FlexGrid): only the members 025 SelectFields sets.
using System.ComponentModel;
using System.Windows.Forms;

namespace C1.Win.C1FlexGrid
{
    public enum AutoSearchEnum { None, FromTop, FromCursor }

    /// <summary>A plain grid control that keeps what is set.</summary>
    public class C1FlexGrid : Control, ISupportInitialize
    {
        private readonly RowCollection rows = new RowCollection();

        public bool AllowEditing { get; set; } = true;
        public AutoSearchEnum AutoSearch { get; set; }
        public Util.BaseControls.BorderStyleEnum BorderStyle { get; set; }
        public string ColumnInfo { get; set; }
        public RowCollection Rows { get { return rows; } }

        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RowCollection
    {
        public int DefaultSize { get; set; }
    }
}

namespace C1.Win.C1FlexGrid.Util.BaseControls
{
    public enum BorderStyleEnum { None, FixedSingle, Fixed3D, Light3D, XpThemes }
}
