/*
 * Drives the dashboard designer end to end through its own menu commands, the property grid and
 * the gauge wizard, then saves the design to a file and loads it with a second controller.
 * NewController answers the host's prompt event, so every load goes ahead. Windows are located
 * through the controller's window handle, through control names searched recursively, and through
 * Application.OpenForms. WaitFor pumps messages until the wizard and gauge reach the expected
 * state. Components turns the definition the controller would save into comparable dictionaries,
 * which lets a loaded dashboard be matched against the designed one.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using SEQUEL.Dashboard;
using ViewPointNetGauge;
using Xunit;

namespace SEQUELDashboard.Tests
{
    /// <summary>
    /// The dashboard designer as ViewPoint drives it (needs a display: xvfb-run): design a
    /// dashboard with the designer's own commands, save it to a PC file, load it again, run it.
    /// </summary>
    public class DashboardDesignerTests : IDisposable
    {
        private static readonly string[] Systems = { "LOCALHOST" };
        /// <summary>
        /// Each test gets its own instance and so its own temporary file, which Dispose deletes
        /// after the test.
        /// </summary>
        private readonly string _file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".galrinor");

        public void Dispose()
        {
            File.Delete(_file);
        }

        /// <summary>
        /// Lets the windows work until the condition holds or five seconds have passed.
        /// </summary>
        private static bool WaitFor(Func<bool> condition)
        {
            // The condition is checked again after the loop, so a condition that becomes true just
            // as time runs out still counts, and a timeout returns false for the caller's
            // Assert.True to report.
            Stopwatch watch = Stopwatch.StartNew();
            while (!condition() && watch.ElapsedMilliseconds < 5000)
            {
                Application.DoEvents();
                Thread.Sleep(10);
            }
            return condition();
        }

        private static T Find<T>(Control parent, string name) where T : Control
        {
            // The search covers nested controls. Single throws when the name matches no control or
            // more than one.
            return (T)parent.Controls.Find(name, true).Single();
        }

        private static frmDesign Designer(DashboardController controller)
        {
            // Maps the window handle reported by the controller back to its form. The tests depend
            // on that form being a frmDesign.
            return (frmDesign)Control.FromHandle(new IntPtr(controller.DashboardWindowHandle));
        }

        /// <summary>
        /// A controller whose host lets every dashboard load, as ViewPoint's prompt does when the
        /// dashboard has no variables to ask for.
        /// </summary>
        private static DashboardController NewController()
        {
            DashboardController controller = new DashboardController(false, Systems);
            // The prompt handler sets success through its ref parameter, which allows the load to
            // go ahead.
            controller.SequelObjectShowPrompt += (string[] objects, string[] variables, ref bool success) => success = true;
            return controller;
        }

        private static void Command(Form designer, string menuItem)
        {
            // The command is looked up by its item name in the Insert menu and clicked, and
            // DoEvents then lets the new component appear.
            ToolStripMenuItem insert = (ToolStripMenuItem)designer.MainMenuStrip.Items["insertToolStripMenuItem"];
            insert.DropDownItems[menuItem].PerformClick();
            Application.DoEvents();
        }

        /// <summary>
        /// Sets properties of the component shown in the designer's property grid, as the grid does.
        /// </summary>
        private static void SetProperties(Form designer, params object[] namesAndValues)
        {
            // The arguments come in name and value pairs. The indexer returns null for an unknown
            // property name, and SetValue then throws.
            object component = Find<PropertyGrid>(designer, "propertyGrid").SelectedObject;
            for (int i = 0; i < namesAndValues.Length; i += 2)
            {
                TypeDescriptor.GetProperties(component)[(string)namesAndValues[i]].SetValue(component, namesAndValues[i + 1]);
            }
        }

        /// <summary>
        /// Adds a horizontal gauge through the gauge wizard, showing the constant 42 unless another main value is given.
        /// </summary>
        private static void AddGauge(frmDesign designer, string mainValue = "42:0|0|0|0")
        {
            Command(designer, "gaugeToolStripMenuItem");
            Form wizard = null;
            // The lambda assigns wizard while it searches, so the visible wizard form is available
            // once the wait ends.
            Assert.True(WaitFor(() => (wizard = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Name == "WizardView" && f.Visible)) != null));
            Find<RadioButton>(wizard, "optHorizontal").PerformClick();
            // The gauge style is picked by the item's Tag, not by its display text.
            Find<ListView>(wizard, "lvwHorizontal").Items.Cast<ListViewItem>().Single(i => (string)i.Tag == "Thermometer02").Selected = true;
            Find<Button>(wizard, "NextButton").PerformClick();
            Find<TextBox>(wizard, "MainValueText").Text = mainValue;
            Button finish = Find<Button>(wizard, "FinishButton");
            Assert.True(WaitFor(() => finish.Enabled), "the dashboard's value makes the main value valid");
            finish.PerformClick();
            Assert.True(WaitFor(() => !wizard.Visible));
            Assert.True(WaitFor(() => designer.PnlWorkSurface.Controls.OfType<ViewPointGauge>().Single().Visible), "the finished wizard shows the gauge");
        }

        /// <summary>
        /// The component sections of the definition the controller would save, with values as the
        /// file holds them (an unset value is written empty).
        /// </summary>
        private static Dictionary<string, Dictionary<string, string>> Components(DashboardController controller)
        {
            // The "Dashboard" section holds the dashboard's own settings and is left out. Null
            // values become "" so that saved and loaded definitions compare equal.
            return controller.GetDashboardDefinition().Where(s => s.Key != "Dashboard")
                .ToDictionary(s => s.Key, s => s.Value.ToDictionary(v => v.Key, v => v.Value ?? ""));
        }

        [Fact]
        public void DesignedDashboardIsSavedToAPcFileAndLoadedIntoANewDesigner()
        {
            DashboardController controller = NewController();
            // With true, the dashboard opens for design. There, clicking an action button raises
            // no action, as the second test shows.
            controller.NewDashboard("LOCALHOST", true);
            frmDesign designer = Designer(controller);
            Assert.True(designer.Visible);
            Assert.Equal("Sequel ViewPoint Dashboard", designer.Text);

            Command(designer, "textToolStripMenuItem");
            SetProperties(designer, "Text", "Sales today", "X", 40, "Y", 30, "TextColor", Color.Navy);
            Command(designer, "ActionButtonToolStripMenuItem");
            SetProperties(designer, "Text", "Orders", "Action", "/V:LOCALHOST/SALES/ORDERS", "X", 40, "Y", 80, "Width", 150);
            AddGauge(designer);
            ViewPointGauge gauge = designer.PnlWorkSurface.Controls.OfType<ViewPointGauge>().Single();
            gauge.Location = new Point(300, 40);
            Dictionary<string, Dictionary<string, string>> designed = Components(controller);
            // The two menu-added components are named Control_1 and Control_2, and the gauge is
            // named Gauge1. The keys are sorted so the comparison does not depend on their order.
            Assert.Equal(new[] { "Control_1", "Control_2", "Gauge1" }, designed.Keys.OrderBy(k => k));

            // The bounds are captured before saving so the loaded gauge can be compared with them.
            Rectangle gaugeBounds = gauge.Bounds;
            Assert.True(controller.SaveDashboard(_file));
            controller.CloseDashboard();

            DashboardController loader = NewController();
            loader.NewDashboard("LOCALHOST", true);
            Assert.True(loader.LoadDashboard(_file));
            Panel surface = Designer(loader).PnlWorkSurface;
            Label text = surface.Controls.OfType<Label>().Single();
            Assert.Equal("Sales today", text.Text);
            Assert.Equal(new Point(40, 30), text.Location);
            Assert.Equal(Color.Navy.ToArgb(), text.ForeColor.ToArgb());
            Button button = surface.Controls.OfType<Button>().Single();
            Assert.Equal("Orders", button.Text);
            // Height was never set, so the loaded button reads back with height 20.
            Assert.Equal(new Rectangle(40, 80, 150, 20), button.Bounds);
            ViewPointGauge loadedGauge = surface.Controls.OfType<ViewPointGauge>().Single();
            Assert.Equal(gaugeBounds, loadedGauge.Bounds);
            Assert.Equal("Thermometer02", loadedGauge.GaugeStyleString);
            Assert.Equal(designed, Components(loader));
            // Loading a file must not mark the dashboard as changed.
            Assert.False(loader.DashboardChanged());
            loader.CloseDashboard();
        }

        [Fact]
        public void ActionButtonsRaiseProcessActionEventWhenTheDashboardRuns()
        {
            DashboardController controller = NewController();
            controller.NewDashboard("LOCALHOST", true);
            frmDesign designer = Designer(controller);
            Command(designer, "ActionButtonToolStripMenuItem");
            SetProperties(designer, "Action", "/V:LOCALHOST/SALES/ORDERS");
            Command(designer, "ActionButtonToolStripMenuItem");
            // This button is moved to Y 40 and marked Autorun. The first button stays at Top 0,
            // which is how it is picked out after loading.
            SetProperties(designer, "Action", "/V:LOCALHOST/SALES/TODAY", "Autorun", true, "Y", 40);
            List<string> actions = new List<string>();
            controller.ProcessActionEvent += action => actions.Add(action);
            designer.PnlWorkSurface.Controls.OfType<Button>().First().PerformClick();
            Assert.Empty(actions);
            Assert.True(controller.SaveDashboard(_file));
            controller.CloseDashboard();

            DashboardController runner = NewController();
            runner.ProcessActionEvent += action => actions.Add(action);
            runner.NewDashboard("LOCALHOST", false);
            Assert.True(runner.LoadDashboard(_file));
            // With false, loading runs the dashboard, and only the Autorun button's action is
            // raised, once.
            Assert.Equal(new[] { "/V:LOCALHOST/SALES/TODAY" }, actions);

            Button orders = Designer(runner).PnlWorkSurface.Controls.OfType<Button>().Single(b => b.Top == 0);
            orders.PerformClick();
            Assert.Equal(new[] { "/V:LOCALHOST/SALES/TODAY", "/V:LOCALHOST/SALES/ORDERS" }, actions);
            runner.CloseDashboard();
        }

        [Fact]
        public void AGaugeAveragesTheSelectedCellsOfItsView()
        {
            File.WriteAllText(_file, "[Dashboard]\r\nSnapToGrid=N\r\n[Data]\r\nView=LOCALHOST/SALES/ORDERS\r\n");
            DashboardController controller = NewController();
            // The grid data handler returns "2\t4\t9" for any range, so averaging gives (2 + 4 +
            // 9) / 3 = 5.
            controller.SequelObjectGetGridDataEvent += (Form form, int rs, int re, int cs, int ce, out string data) => data = "2\t4\t9";
            controller.NewDashboard("LOCALHOST", true);
            Assert.True(controller.LoadDashboard(_file));
            frmDesign designer = Designer(controller);
            // The main value refers to the view declared in the pre-written [Data] section.
            AddGauge(designer, "LOCALHOST/SALES/ORDERS:0|0|0|2:AVG");
            ViewPointGauge gauge = designer.PnlWorkSurface.Controls.OfType<ViewPointGauge>().Single();
            Assert.Equal("5", gauge.MainValue);
            Assert.True(controller.SaveDashboard(_file));
            controller.CloseDashboard();
        }

        [Fact]
        public void AGalrinorWithoutADashboardIsNotLoaded()
        {
            // The file has a [Data] section but no [Dashboard] section, and LoadDashboard returns
            // false for it.
            File.WriteAllText(_file, "[Data]\r\nView=LOCALHOST/SALES/ORDERS\r\n");
            DashboardController controller = NewController();
            controller.NewDashboard("LOCALHOST", true);
            Assert.False(controller.LoadDashboard(_file));
            // A path that does not exist also returns false, with no exception thrown.
            Assert.False(controller.LoadDashboard(_file + ".missing"));
            controller.CloseDashboard();
        }
    }
}
