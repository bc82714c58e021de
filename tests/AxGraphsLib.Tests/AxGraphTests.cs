/*
 * Tests the graph wrapper on a shown form. Each test creates a graph through ShowGraph, feeds it
 * data through QuickData, and then triggers work by assigning DrawMode, which draws, saves or
 * reads the settings file, or writes an image. The assertions read state back through the
 * current-set and current-point properties, through indexed properties, and through the files the
 * graph writes. The hot-hit test calls the hosted chart's protected mouse handler by reflection to
 * simulate a press.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using AxGraphsLib;
using GraphsLib;
using Xunit;

namespace AxGraphsLib.Tests
{
    // Runs under xvfb: each graph sits on a shown form, created as 030's frmGrapher designer does.
    public class AxGraphTests
    {
        /// <summary>
        /// The graph is not docked. It keeps the fixed 313 by 185 size, and GraphWritesItsImageFile
        /// compares the image against that size.
        /// </summary>
        private static AxGraph ShowGraph(Form form)
        {
            AxGraph graph = new AxGraph();
            ((ISupportInitialize)graph).BeginInit();
            graph.Size = new Size(313, 185);
            form.Controls.Add(graph);
            ((ISupportInitialize)graph).EndInit();
            form.Show();
            Application.DoEvents();
            return graph;
        }

        /// <summary>
        /// The GUID name keeps temporary files from clashing. Each caller deletes its file in a
        /// finally block.
        /// </summary>
        private static string TempFile(string extension)
        {
            return Path.Combine(Path.GetTempPath(), Guid.NewGuid() + extension);
        }

        [Fact]
        public void FormWithGraphShowsAndDraws()
        {
            using (Form form = new Form())
            {
                AxGraph graph = ShowGraph(form);
                graph.QuickData = "1\t2\t3";
                graph.GraphTitle = "Sales";
                // Assigning DrawMode starts the drawing. DoEvents then lets the resulting paint
                // messages run.
                graph.DrawMode = DrawModeConstants.gphDraw;
                Application.DoEvents();

                Assert.True(form.Visible);
                Control chart = Assert.Single(graph.Controls.Cast<Control>());
                Assert.True(chart.Visible);
                // The hosted chart must cover exactly the wrapper's client area.
                Assert.Equal(graph.ClientSize, chart.Size);
                // A non-zero hWnd shows that the native window handle exists.
                Assert.NotEqual(0, graph.hWnd);
            }
        }

        [Fact]
        public void DataAndLabelsSetThroughTheWrapperReadBack()
        {
            using (Form form = new Form())
            {
                AxGraph graph = ShowGraph(form);
                // As frmGrapher.SetActualGraphData: one line per set, points tab-separated.
                graph.QuickData = "1\t2\t3\r\n4\t5\t6";
                Assert.Equal(2, graph.NumSets);
                Assert.Equal(3, graph.NumPoints);
                // ThisSet and ThisPoint are one-based: set 2, point 3 is the last value, 6.
                graph.ThisSet = 2;
                graph.ThisPoint = 3;
                Assert.Equal(6f, Convert.ToSingle(graph.GraphData));
                // Data is indexed one-based across all points, set after set. Set 1 fills indexes
                // 1 to 3 and set 2 fills 4 to 6, so index 5 is set 2, point 2, which holds 5.
                Assert.Equal(5f, graph.Data[5]);

                // As flipgraph: values, labels and legends by the current set and point, and indexed.
                graph.ThisSet = 1;
                graph.ThisPoint = 2;
                // GraphData writes at the current set and point, so set 1, point 2 becomes 9.
                // Data[2] and the QuickData text "1\t9\t3" confirm this further down.
                graph.GraphData = 9f;
                graph.ThisPoint = 1;
                graph.LabelText = "North";
                // The indexed Label setter and get_Label(2) reach the same storage, as the check
                // further down shows.
                graph.Label[2] = "South";
                graph.LegendText = "2023";
                graph.FSize[1] = 120;
                Assert.Equal(9f, graph.Data[2]);
                Assert.Equal("North", graph.Label[1]);
                Assert.Equal("South", graph.get_Label(2));
                Assert.Equal("2023", graph.Legend[1]);
                Assert.Equal((short)120, graph.FSize[1]);
                Assert.Equal("1\t9\t3\r\n4\t5\t6", graph.QuickData);

                // gsrSaveDataImmed keeps the data that gsrRestoreDataImmed puts back after a reset.
                graph.DataReset = DataResetConstants.gsrSaveDataImmed;
                graph.DataReset = DataResetConstants.graphAllData;
                // After graphAllData the label reads back as an empty string, not null.
                Assert.Equal("", graph.Label[1]);
                graph.DataReset = DataResetConstants.gsrRestoreDataImmed;
                Assert.Equal("North", graph.Label[1]);
                Assert.Equal(9f, graph.Data[2]);
            }
        }

        [Fact]
        public void GraphSavedWithItsSettingsFileRestores()
        {
            string file = TempFile(".GSP");
            try
            {
                // Another section and a key 030 writes itself stay as they were.
                File.WriteAllText(file, "[Function1]\r\nQuietMode=N\r\n[Graph1_1]\r\nExtraData=1\r\n");
                using (Form form = new Form())
                {
                    AxGraph saved = ShowGraph(form);
                    saved.QuickData = "1\t2";
                    saved.GraphType = GraphTypeConstants.gphPie3D;
                    saved.GraphTitle = "Orders by region";
                    saved.LeftTitle = "(Thousands)";
                    saved.Label[1] = "East";
                    saved.Legend[2] = "West";
                    // GraphName picks the section in the settings file and GraphFile gives its
                    // path. Both must be set before DrawMode asks for the save.
                    saved.GraphName = "Graph1_1";
                    saved.GraphFile = file;
                    saved.DrawMode = DrawModeConstants.gphSaveGraph;

                    AxGraph restored = ShowGraph(form);
                    // The restored graph keeps its own data 7\t8 after reading properties, so the
                    // data values are not part of what gphReadProperties restores.
                    restored.QuickData = "7\t8";
                    restored.GraphName = "Graph1_1";
                    restored.GraphFile = file;
                    restored.DrawMode = DrawModeConstants.gphInvalid;
                    restored.DrawMode = DrawModeConstants.gphReadProperties;

                    Assert.Equal(GraphTypeConstants.gphPie3D, restored.GraphType);
                    Assert.Equal("Orders by region", restored.GraphTitle);
                    Assert.Equal("(Thousands)", restored.LeftTitle);
                    Assert.Equal("East", restored.Label[1]);
                    Assert.Equal("West", restored.Legend[2]);
                    Assert.Equal("7\t8", restored.QuickData);
                }
                string[] lines = File.ReadAllLines(file);
                // The foreign section and its key stay first, ahead of the graph's own section
                // header.
                Assert.Equal(new[] { "[Function1]", "QuietMode=N", "[Graph1_1]" }, lines.Take(3));
                Assert.Contains("ExtraData=1", lines);
                // frmGrapher.GetProperties reads every line after the section as one key=value pair.
                string[] keys = lines.Skip(3).Select(l => l.Split('=')[0]).ToArray();
                Assert.All(lines.Skip(3), l => Assert.Contains("=", l));
                Assert.Equal(keys.Length, keys.Distinct().Count());
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Fact]
        public void GraphWritesItsImageFile()
        {
            string file = TempFile(".png");
            try
            {
                using (Form form = new Form())
                {
                    AxGraph graph = ShowGraph(form);
                    graph.QuickData = "3\t1\t2";
                    graph.ImageFile = file;
                    graph.DrawMode = DrawModeConstants.gphWrite;
                }
                // Image.FromFile keeps the file open until the image is disposed. The using block
                // releases it before the finally block deletes the file.
                using (Image image = Image.FromFile(file))
                    Assert.True(image.Width >= 313 && image.Height >= 185);
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Fact]
        public void PressOnABarOfAHotGraphRaisesHotHit()
        {
            using (Form form = new Form())
            {
                AxGraph graph = ShowGraph(form);
                graph.QuickData = "5\t5";
                // The hot mode set here, followed by a draw, is what lets a press on a bar raise
                // HotHit.
                graph.Hot = HotConstants.gphHotHouse;
                graph.DrawMode = DrawModeConstants.gphDraw;
                Control chart = graph.Controls[0];
                // Refresh paints synchronously, so the chart is drawn before the simulated press.
                chart.Refresh();
                _DGraphEvents_HotHitEvent hit = null;
                graph.HotHit += (sender, e) => hit = e;

                // The second of two equal bars stands in the right half of the plot, near its foot.
                MethodInfo onMouseDown = chart.GetType().GetMethod("OnMouseDown", BindingFlags.NonPublic | BindingFlags.Instance);
                // The press lands three quarters of the way across the plot, less 10 pixels, and
                // 30 pixels above the bottom. On a chart 300 by 180 pixels that is x 215, y 150,
                // inside the second of the two equal bars.
                onMouseDown.Invoke(chart, new object[] { new MouseEventArgs(MouseButtons.Left, 1, chart.Width * 3 / 4 - 10, chart.Height - 30, 0) });

                Assert.NotNull(hit);
                Assert.Equal(1, hit.hitSet);
                Assert.Equal(2, hit.hitPoint);
            }
        }
    }
}
