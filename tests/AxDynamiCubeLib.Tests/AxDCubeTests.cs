/*
 * Tests the cube wrapper hosted on a shown form. Each test builds a fresh cube through ShowCube
 * and then goes through the wrapper's public surface: field collections, save and load to a layout
 * file, and the Error event. Names turns a field collection into its names in enumeration order,
 * so the array assertions also check the order of the fields.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AxDynamiCubeLib;
using DynamiCubeLib;
using Xunit;

namespace AxDynamiCubeLib.Tests
{
    // Runs under xvfb: each cube sits on a shown form, created as 030's frmPrintCT designer does.
    public class AxDCubeTests
    {
        /// <summary>
        /// Places the cube between BeginInit and EndInit, docked to fill the form, then shows the
        /// form and pumps messages so that the handle and the hosted child exist before the caller
        /// asserts anything.
        /// </summary>
        private static AxDCube ShowCube(Form form)
        {
            AxDCube cube = new AxDCube();
            ((ISupportInitialize)cube).BeginInit();
            cube.Dock = DockStyle.Fill;
            form.Controls.Add(cube);
            ((ISupportInitialize)cube).EndInit();
            form.Show();
            Application.DoEvents();
            return cube;
        }

        /// <summary>
        /// Returns the names in the order the collection enumerates them, which is the order the
        /// Equal assertions compare.
        /// </summary>
        private static string[] Names(DynamiCubeLib.Fields fields)
        {
            return fields.Cast<Field>().Select(f => f.Name).ToArray();
        }

        [Fact]
        public void FormWithCubeShows()
        {
            using (Form form = new Form())
            {
                AxDCube cube = ShowCube(form);

                Assert.True(form.Visible);
                // Assert.Single fails unless the wrapper hosts exactly one child control, and it
                // returns that child.
                Control grid = Assert.Single(cube.Controls.Cast<Control>());
                Assert.True(grid.Visible);
                Assert.Equal("DynamiCube", cube.HeaderCaption);
            }
        }

        [Fact]
        public void FieldsSetThroughTheWrapperReadBack()
        {
            using (Form form = new Form())
            {
                AxDCube cube = ShowCube(form);
                // As DCubeHelperMethods.UpdateCubeWithCurrentView and MarriageDcubeWithSEQUEL.
                Field sales = cube.DataFields.Add("SALES", "SALES", OrientationConstants.orData);
                sales.DataType = DataTypeConstants.ctNumber;
                sales.NumberFormat = "#,##0";
                cube.RowFields.Add("REGION", "REGION", OrientationConstants.orRow);
                cube.RowFields.Add("CITY", "CITY", OrientationConstants.orRow);
                cube.PageFields.Add("YEAR", "YEAR", OrientationConstants.orPage);

                // Four fields were added across the data, row and page collections, so Fields
                // counts the fields of every axis together.
                Assert.Equal(4, cube.Fields.Count);
                Assert.Equal(new[] { "REGION", "CITY" }, Names(cube.RowFields));
                // ItemByPosition is zero-based: position 1 is the second row field added, CITY.
                Assert.Equal("CITY", cube.RowFields.ItemByPosition(1).Name);
                // The field was added as "SALES" but is looked up as "sales", so this also checks
                // that name lookup ignores case.
                Assert.Equal("#,##0", cube.Fields.Item("sales").NumberFormat);

                // A pivot to the column axis puts the field last there and closes its gap on the rows.
                cube.RowFields.Item(0).Orientation = OrientationConstants.orColumn;
                Assert.Equal(new[] { "REGION" }, Names(cube.ColFields));
                // Once REGION leaves the rows, CITY moves from position 1 to position 0.
                Assert.Equal(0, cube.RowFields.Item("CITY").Position);

                cube.PageFields.Delete("YEAR");
                // Fields keeps the order in which fields were added across the axes, with the
                // deleted YEAR left out.
                Assert.Equal(new[] { "SALES", "REGION", "CITY" }, Names(cube.Fields));
                // Looking up a name that no longer exists throws rather than returning null.
                Assert.Throws<ArgumentException>(() => cube.Fields.Item("YEAR"));
            }
        }

        [Fact]
        public void SavedLayoutLoads()
        {
            // A fresh GUID name per run keeps runs from clashing, and the finally block deletes
            // the file even when an assertion fails.
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".cub");
            try
            {
                using (Form form = new Form())
                {
                    AxDCube saved = ShowCube(form);
                    saved.HeaderCaption = "Orders";
                    saved.DCRecordSource = "SELECT * FROM ORDERS";
                    saved.ColFields.Add("YEAR", "YEAR", OrientationConstants.orColumn).Caption = "Order year";
                    saved.RowFields.Add("REGION", "REGION", OrientationConstants.orRow);
                    Field total = saved.DataFields.Add("TOTAL", "TOTAL", OrientationConstants.orData);
                    total.Calculated = true;
                    total.Visible = false;
                    saved.Save(file, SaveOptions.SAVE_FULL);

                    AxDCube loaded = ShowCube(form);
                    // OLD is added before Load and is missing from the field list checked
                    // afterwards, so Load replaces the existing fields instead of merging with
                    // them.
                    loaded.PageFields.Add("OLD", "OLD", OrientationConstants.orPage);
                    loaded.Load(file);

                    Assert.Equal("Orders", loaded.HeaderCaption);
                    Assert.Equal("SELECT * FROM ORDERS", loaded.DCRecordSource);
                    // The loaded order follows the order the fields were added on the saved cube:
                    // column, then row, then data.
                    Assert.Equal(new[] { "YEAR", "REGION", "TOTAL" }, Names(loaded.Fields));
                    Assert.Equal("Order year", loaded.ColFields.Item(0).Caption);
                    Assert.Equal("REGION", loaded.RowFields.ItemByPosition(0).Name);
                    Field data = loaded.DataFields.Item("TOTAL");
                    Assert.True(data.Calculated);
                    // Calculated and Visible both survive a save made with SAVE_FULL.
                    Assert.False(data.Visible);
                }
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Fact]
        public void RefreshWithoutRecordSourceRaisesErrorToTheHost()
        {
            using (Form form = new Form())
            {
                AxDCube cube = ShowCube(form);
                IDCubeEvents_ErrorEvent error = null;
                // As frmPrintCT.DCube_Error: no record source yet, so the control's own display is cancelled.
                cube.Error += (sender, e) =>
                {
                    error = e;
                    // cancelDisplay is set to true only when DCRecordSource is null, so the later
                    // assertion also proves that an unset record source reads back as null.
                    e.cancelDisplay.Value = cube.DCRecordSource == null;
                };

                // The assertions follow this call directly, so Error must be raised synchronously
                // inside RefreshData.
                cube.RefreshData();

                Assert.NotNull(error);
                Assert.Equal("No record source is set.", error.description.Value);
                Assert.True(error.cancelDisplay.Value);
            }
        }
    }
}
