/*
 * Tests the grid wrapper hosted on a shown form. The constructor builds the grid the way a
 * designer does, and because xUnit creates a new instance for each test, every test gets its own
 * form and grid, which Dispose releases. The assembly attribute turns off parallel test runs.
 * StandIn exposes the control hosted inside the wrapper, so tests can send it mouse events by
 * reflection. Going by the assertions, row 0 is the heading row and column 0 comes before the data
 * columns: Array[r, c] is CellAt(r + 1, c + 1), and the data columns are Columns.At(1) onward.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using AxMidaVan;
using MidaVan;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace AxMidaVan.Tests
{
    /// <summary>
    /// Disposal closes the form and the controls on it after each test.
    /// </summary>
    public class AxSGGridTests : IDisposable
    {
        private readonly Form form = new Form { Size = new Size(600, 400) };
        private readonly AxSGGrid grid = new AxSGGrid();

        public AxSGGridTests()
        {
            // As the designers create it: BeginInit, a blank OcxState, Controls.Add, EndInit.
            ((System.ComponentModel.ISupportInitialize)grid).BeginInit();
            grid.Dock = DockStyle.Fill;
            // A null OcxState starts the grid from blank settings.
            grid.OcxState = null;
            form.Controls.Add(grid);
            ((System.ComponentModel.ISupportInitialize)grid).EndInit();
            form.Show();
            Application.DoEvents();
        }

        public void Dispose()
        {
            form.Dispose();
        }

        /// <summary>
        /// GetOcx returns the hosted control. The tests check that it is a child of the grid and
        /// fills it.
        /// </summary>
        private Control StandIn { get { return (Control)grid.GetOcx(); } }

        /// <summary>
        /// Replaces all columns with a single "Name" column and writes one value per data row.
        /// Array indexes are zero-based, as [row, column].
        /// </summary>
        private void Fill(params string[] values)
        {
            grid.Columns.RemoveAll();
            grid.Columns.Add("Name");
            grid.DataRowCount = values.Length;
            for (int i = 0; i < values.Length; i++)
                grid.Array[i, 0] = values[i];
        }

        [Fact]
        public void FormWithGridShows()
        {
            Assert.True(grid.IsHandleCreated);
            Assert.True(StandIn.Visible);
            Assert.Same(grid, StandIn.Parent);
            Assert.Equal(grid.ClientSize, StandIn.Size);
        }

        [Fact]
        public void ValuesSetThroughTheWrapperReadBack()
        {
            grid.Columns.Add("Year");
            grid.Columns.Add("Sales");
            grid.DataRowCount = 3;
            grid.Array[0, 1] = 1234.5;
            grid.CellAt(2, 1).Value = 2001;
            grid.Columns.At(2).Caption = "Sales total";

            Assert.Equal(3, grid.DataRowCount);
            // RowCount is the 3 data rows plus the heading row.
            Assert.Equal(4, grid.RowCount);
            // ColCount is 3 after adding two columns, because the leading column 0 is counted too.
            Assert.Equal(3, grid.ColCount);
            Assert.Equal(1234.5, grid.CellAt(1, 2).Value);
            Assert.Equal(2001, grid.Array[1, 0]);
            // Row 0 of CellAt holds the column captions.
            Assert.Equal("Sales total", grid.CellAt(0, 2).Text);
            Assert.Equal("Year", grid.Columns["Year"].Key);
        }

        [Fact]
        public void ClickOnAHeadingSortsAndRaisesAfterClickSort()
        {
            Fill("pear", "apple", "fig");
            grid.ColumnClickSort = true;
            int sorted = -1;
            grid.AfterClickSort += (s, e) => sorted = e.colIndex;

            // Adding 5 to the width of column 0 places the point inside the heading of the first
            // data column, Columns.At(1). A y of 5 keeps it within the heading row.
            Point heading = new Point((int)grid.Columns.At(0).Width + 5, 5);
            MouseEventArgs click = new MouseEventArgs(MouseButtons.Left, 1, heading.X, heading.Y, 0);
            foreach (string handler in new[] { "OnMouseDown", "OnMouseUp" })
                typeof(Control).GetMethod(handler, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(StandIn, new object[] { click });

            // colIndex counts the leading column, so the clicked "Name" column reports 1.
            Assert.Equal(1, sorted);
            Assert.Equal(new object[] { "apple", "fig", "pear" }, new[] { grid.Array[0, 0], grid.Array[1, 0], grid.Array[2, 0] });
            Assert.Equal(sgSortOrder.sgSortAscending, grid.Columns.At(1).SortOrder);
        }

        [Fact]
        public void LayoutSavedWithGetLayoutStringRestores()
        {
            Fill("a");
            grid.ColumnClickSort = true;
            grid.ColorEven = Color.FromArgb(255, 200, 220, 240);
            grid.Columns.At(1).Width = 77;
            grid.Columns.At(1).Caption = "Customer";
            grid.Columns.At(1).Frozen = true;
            grid.Styles["Normal"].BackColor = 0x00FF00;
            grid.Groups.Add("Name");
            grid.CellStyleConditions.Add("Normal", 0, sgOperator.cdBetween, 1, 9, "Name");
            grid.PrintSettings.HeaderText = "Sales";
            string layout = grid.GetLayoutString(sgLayoutFormat.sgXML);

            // The second grid is created without BeginInit and EndInit, so only the layout string
            // carries the settings over.
            using (Form other = new Form())
            using (AxSGGrid restored = new AxSGGrid())
            {
                other.Controls.Add(restored);
                other.Show();
                restored.LoadLayoutString(layout, sgLayoutFormat.sgXML);

                Assert.True(restored.ColumnClickSort);
                Assert.Equal(grid.ColorEven.ToArgb(), restored.ColorEven.ToArgb());
                // One data column plus the leading column gives 2.
                Assert.Equal(2, restored.ColCount);
                Assert.Equal(77f, restored.Columns.At(1).Width);
                Assert.Equal("Customer", restored.Columns["Name"].Caption);
                Assert.True(restored.Columns.At(1).Frozen);
                // BackColor reads back as an unsigned value.
                Assert.Equal(0x00FF00u, restored.Styles["Normal"].BackColor);
                // Groups and CellStyleConditions are indexed from 1.
                Assert.Equal("Name", restored.Groups[1].GroupingColumn);
                Assert.Equal(sgOperator.cdBetween, restored.CellStyleConditions[1].Condition.Operator);
                Assert.Equal("Sales", restored.PrintSettings.HeaderText);
                // Saving the restored grid gives back the identical string, so every setting in
                // the layout survives the round trip.
                Assert.Equal(layout, restored.GetLayoutString(sgLayoutFormat.sgXML));
            }
        }
    }
}
