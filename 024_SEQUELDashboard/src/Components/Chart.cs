/*
 * Hosts a chart inside a panel that stays hidden at 1×1 until a modeless wizard completes. The
 * wizard puts the controller into grid-cell selection, and UpdateSelection pushes each picked
 * range and data-source handle into it. Pressing OK stores them, asks the controller to create the
 * chart inside the panel's window handle, then closes the wizard. Every close runs
 * Wizard_Finished, which resets the mouse mode and, unless cancelled, shows, raises and selects
 * the panel. Once the controller embeds its chart window, SeriesOrder and ShowProperties reach the
 * controller through that hosted form.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Drawing.Design;
using SEQUEL.Dashboard;

namespace SEQUEL.Dashboard.Components
{
    internal class Chart : BaseComponent
    {
        /// <summary>
        /// Created anew by each ShowWizard call; UpdateSelection and the OK and close handlers all
        /// work on the most recent instance.
        /// </summary>
        private frmChartWizard ChartWizard;

        private bool _border;
        private string _selectedData;
        private int _dataSourceHandle;
        private string _dataSource;

        public enum EnumSeriesOrder
        {
            Row = 0,
            Column = 1
        }

        private EnumSeriesOrder _SeriesOrder;

        /// <summary>
        /// Panel the controller draws the chart into: its window handle is passed to
        /// CreateNewChart, and the hosted chart form is added to its Controls.
        /// </summary>
        internal readonly Panel _UiComponent;
        private bool _WizardVisible;

        /// <summary>
        /// With ShowWizard true, the wizard opens at once, owned by frmDesign. The panel is still
        /// set to 1×1 and hidden afterwards, so nothing appears on the design surface until
        /// Wizard_Finished shows it.
        /// </summary>
        public Chart(DashboardController controller, Form frmDesign, bool ShowWizard = false)
        {
            Controller = controller;
            _UiComponent = new Panel();

            Border = true;

            if (ShowWizard)
            {
                this.ShowWizard(frmDesign);
            }

            UiComponent.Height = 1;
            UiComponent.Width = 1;
            UiComponent.Visible = false;
            // Only Enter, resize and move are forwarded; the handlers below turn them into the
            // base component's events.
            UiComponent.Enter += Component_Enter;
            UiComponent.ClientSizeChanged += Component_Changed;
            UiComponent.LocationChanged += Component_Changed;
            UiComponent.MouseUp += UiComponent_MouseUp;
        }

        private void UiComponent_MouseUp(object sender, MouseEventArgs e)
        {
        }

        private void Component_Enter(object sender, EventArgs e)
        {
            RaiseEnterEvent(EventArgs.Empty);
        }

        private void Component_Changed(object sender, EventArgs e)
        {
            RaiseComponentChangedEvent(EventArgs.Empty);
        }

        private void Component_Paint(object sender, PaintEventArgs e)
        {
            RaiseComponentPaintedEvent(e);
        }

        internal void ShowWizard(Form _frmDesign)
        {
            // Grid-cell selection lets clicks on the design form pick the range that
            // UpdateSelection sends here; Wizard_Finished switches the mode back.
            _WizardVisible = true;
            ChartWizard = new frmChartWizard();
            Controller.SetMouseMoveMode(frmDesign.EnumMouseMoveMode.SelectingGridCells);
            // Both handlers are attached before Show, so the OK click and the close always reach
            // this class.
            ChartWizard.FormClosed += FormClosedEvent;
            ChartWizard.cmdOk.Click += cmdOk_Click;
            ChartWizard.Show(_frmDesign);
            // Select, Activate and Focus bring the modeless wizard ahead of its owner so the user
            // can work in it at once.
            ChartWizard.Select();
            ChartWizard.Activate();
            ChartWizard.Focus();
        }

        #region Properties

        [Category("Appearance")]
        [Description("Show border around chart")]
        public bool Border
        {
            get
            {
                return _border;
            }
            set
            {
                _border = value;
                // true maps to a single fixed line, false to no border.
                if (_border)
                {
                    _UiComponent.BorderStyle = BorderStyle.FixedSingle;
                }
                else
                {
                    _UiComponent.BorderStyle = BorderStyle.None;
                }
            }

        }

        [Browsable(false)]
        [Category("Appearance")]
        [Description("Selected data to chart")]
        // Support older dashboards - parse for 'data source:'
        public string SelectedData
        {
            get
            {
                return _selectedData;
            }
            // A value with exactly one colon is read as source and selection, e.g. 'abc:def' sets
            // DataSource to 'abc' and the selection to 'def'. With no colon, or with two or more
            // as in 'a:b:c', the whole string becomes the selection and DataSource is left as it
            // was.
            set
            {
                string[] split = value.Split(new char[] { ':' });
                if (split.Length == 2)
                {
                    _dataSource = split[0];
                    _selectedData = split[1];
                }
                else
                    _selectedData = value;
            }
        }

        [Browsable(false)]
        [Category("Appearance")]
        [Description("Source of data")]
        public int DatasourceHandle
        {
            get
            {
                return _dataSourceHandle;
            }
            set
            {
                _dataSourceHandle = value;
            }
        }

        internal string GalrinorDataNumber { get; set; }

        [Browsable(false)]
        [Category("Appearance")]
        [Description("Source of data")]
        public string DataSource
        {
            get
            {
                return _dataSource;
            }
            set
            {
                _dataSource = value;
            }
        }

        
        /// <summary>
        /// Returns fixed text and discards writes; the property only gives the property grid a row
        /// with ChartEditor attached through the Editor attribute.
        /// </summary>
        [Category("Chart")]
        [Description("Open the chart properties dialog")]
        [Editor(typeof(PropertyGridEditors.ChartEditor), typeof(UITypeEditor))]
        public string Properties
        {
            get
            {
                return "Properties";
            }
            set
            {
            }
        }

        [Category("Chart")]
        [Description("Set the data series order")]
        public EnumSeriesOrder SeriesOrder
        {
            // Always asks the controller, mapping 1 to Column and any other value to Row. It
            // caches the answer, so the setter compares against the last order read or set.
            get
            {
                _SeriesOrder = EnumSeriesOrder.Row;
                if (Controller.ChartGetSeriesOrder(HostedViewPointForm) == 1)
                    _SeriesOrder= EnumSeriesOrder.Column;
                return _SeriesOrder;
            }
            set
            {
                if (_SeriesOrder != value)
                {
                    _SeriesOrder = value;
                    // The enum values are the numbers sent: Row 0, Column 1.
                    Controller.ChartSetSeriesOrder(HostedViewPointForm, (short)_SeriesOrder); 
                }
            }
        }
        #endregion

        [Browsable(false)]
        public override Control UiComponent
        {
            get
            {
                return _UiComponent;
            }
        }

        [Browsable(false)]
        public Form HostedViewPointForm { get; set; }

        /// <summary>
        /// WinForms accepts a form as a child control only when it is not top-level. ShowProperties
        /// treats the panel's non-empty Controls collection as meaning a chart is embedded.
        /// </summary>
        public void EmbedHostedViewPointForm(Form window)
        {
            UiComponent.Controls.Add(window);
            HostedViewPointForm = window;
        }

        [Browsable(false)]
        internal bool WizardVisible { get { return _WizardVisible; } }


        /// <summary>
        /// Requires ShowWizard to have run, since it writes into the current ChartWizard instance.
        /// </summary>
        internal void UpdateSelection(string newVal, int DatasourceHandle)
        {
            ChartWizard.DatasourceWindowHandle = DatasourceHandle;
            ChartWizard.txtSelection.Text = newVal;
            ChartWizard.Focus();
        }

        #region ChartWizardEvents
        /// <summary>
        /// Runs on every close, from OK or otherwise; the wizard's UserCancelled flag decides
        /// whether the chart is shown.
        /// </summary>
        private void FormClosedEvent(object sender, FormClosedEventArgs e)
        {
            Wizard_Finished(ChartWizard.UserCancelled);
        }

        /// <summary>
        /// Order matters: the selection and handle are stored before CreateNewChart reads this
        /// component. UserCancelled is cleared before Close because Close raises FormClosed, which
        /// reads the flag straight away.
        /// </summary>
        private void cmdOk_Click(object sender, EventArgs e)
        {
            SelectedData = ChartWizard.txtSelection.Text;
            DatasourceHandle = ChartWizard.DatasourceWindowHandle;
            
            Controller.CreateNewChart(this, UiComponent.Handle.ToInt32());
            ChartWizard.UserCancelled = false;
            ChartWizard.Close();
        }

        /// <summary>
        /// The mouse mode is restored in both outcomes; only a confirmed wizard makes the panel
        /// visible, brings it above other components and selects it.
        /// </summary>
        private void Wizard_Finished(bool cancel)
        {
            Controller.SetMouseMoveMode(frmDesign.EnumMouseMoveMode.Reset);
            if (cancel == false)
            {
                _UiComponent.Visible = true;
                UiComponent.BringToFront();
                Selected = true;
            }

        }
        #endregion

        /// <summary>
        /// Skips the dialog until a hosted chart form has been embedded in the panel.
        /// </summary>
        internal void ShowProperties()
        {
            if (UiComponent.Controls.Count > 0)
                Controller.ShowChartProperties(HostedViewPointForm);
        }

        /// <summary>
        /// MemberwiseClone copies field references, so the copy shares this panel, wizard and
        /// hosted form rather than getting its own.
        /// </summary>
        public Chart ShallowCopy()
        {
            return (Chart)this.MemberwiseClone();
        }

        /// <summary>
        /// DataSource is copied before SelectedData, so a selection without a colon keeps the
        /// copied source. The offset shifts the copy: X 100 with offset (10,10) gives 110.
        /// </summary>
        internal void CopyPropertiesFrom(Chart chart, Point offset)
        {
            Border = chart.Border;
            DataSource = chart.DataSource;
            DatasourceHandle = chart.DatasourceHandle;
            Properties = chart.Properties;
            SelectedData = chart.SelectedData;
            Height = chart.Height;
            Width = chart.Width;
            X = chart.X + offset.X;
            Y = chart.Y + offset.Y;
        }

    }

}
