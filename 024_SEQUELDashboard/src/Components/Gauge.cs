/*
 * Wraps a ViewPointGauge control and feeds it values taken from the dashboard's data grid. When
 * the gauge raises ValueRequested with a key, Value_Requested asks the controller for the matching
 * cells and an aggregate function name. It reduces the tab-separated cells to one number with
 * calcGaugeValue and answers through RequestValueResults. The gauge's own wizard runs while the
 * controller is in grid-cell selection mode, with UpdateSelection forwarding picked ranges. When
 * it finishes, Wizard_Finished restores the mouse mode and, unless cancelled, loads the main, min
 * and max values, gives a first-time gauge a default size and shows it.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Drawing.Design;
using SEQUEL.Dashboard;
using ViewPointNetGauge;

namespace SEQUEL.Dashboard.Components
{
    internal class Gauge : BaseComponent
    {
        private bool _border;

        internal readonly ViewPointGauge _UiComponent;

        /// <summary>
        /// Gauge events are wired before the optional wizard starts, so WizardFinished and value
        /// requests raised during it reach this class. The control is made visible here, and
        /// Wizard_Finished later checks that visibility to decide on a default size.
        /// </summary>
        public Gauge(DashboardController controller, bool ShowWizard = false)
        {
            Controller = controller;
            _UiComponent = new ViewPointGauge();
            _UiComponent.DebugPrint += Debug_Print;
            _UiComponent.ValueRequested += Value_Requested;
            _UiComponent.WizardFinished += Wizard_Finished;

            if (ShowWizard)
            {
                this.ShowWizard();
            }

            UiComponent.Visible = true;
            UiComponent.Enter += Component_Enter;
            UiComponent.Paint += Component_Paint;
            UiComponent.ClientSizeChanged += Component_Changed;
            UiComponent.LocationChanged += Component_Changed;
        }


        /// <summary>
        /// Receives the gauge's debug text and discards it; Wizard_Finished also calls it directly.
        /// </summary>
        private void Debug_Print(string value)
        {
        }

        /// <summary>
        /// The incoming value argument is replaced by the controller's lookup for valueKey. The
        /// text 'Invalid' is passed to the gauge unchanged. Any other result is reduced with the
        /// function name the controller returns. The gauge gets the answer with the same type and
        /// key it asked for.
        /// </summary>
        private void Value_Requested(ViewPointNetGauge.ValueRequestedKeyType valueType, string valueKey, string value)
        {
            string ValFunction = "";

            value = Controller.GetValueFromDatagrid(valueKey, out ValFunction);
            
            if (value != "Invalid")
            {
                value = calcGaugeValue(value, ValFunction);
            }
            
            _UiComponent.RequestValueResults(valueType, value, valueKey);
        }

        /// <summary>
        /// Splits on tabs and reduces by function name, ignoring case. For '3\t5\tx': COUNT gives
        /// 3, SUM or an empty name gives 8, AVG gives 8/3, MIN gives 0 and MAX gives 5, since a
        /// cell that fails to parse counts as 0. An empty string is one empty cell (COUNT 1, others
        /// 0), and an unknown name returns 0. The result is formatted with double.ToString in the
        /// current culture.
        /// </summary>
        private string calcGaugeValue(string sData, string valFunction)
        {
            double vals = 0;
            double temp = 0;

            string[] selVals = sData.Split(new char[] { '\t' });
            
            // Marks that the first cell has seeded the running minimum or maximum, so comparisons
            // start from a real value instead of the initial 0.
            bool setFirst = false;
            switch (valFunction.ToUpper())
            {
                case "COUNT":
                    vals = selVals.Length;
                    break;
                case "MIN":
                    for (int _i = 0; _i < selVals.Length; _i++)
                    {
                        double.TryParse(selVals[_i], out temp);
                        if ((!setFirst))
                        {
                            vals = temp; setFirst = true; }
                        else if (temp < vals) { vals = temp; }
                    }
                    break;
                case "MAX":
                    for (int _i = 0; _i < selVals.Length; _i++)
                    {
                        double.TryParse(selVals[_i], out temp);
                        if ((!setFirst))
                        { vals = temp; setFirst = true; }
                        else if (temp > vals) { vals = temp; }
                    }
                    break;
                case "SUM":
                case "AVG":
                case "":
                    for (int _i = 0; _i < (selVals.Length); _i++)
                    {
                        string sTemp = selVals[_i];
                        temp = 0;
                        double.TryParse(sTemp, out temp);
                        vals += temp;
                    }
                    // AVG divides by the number of cells, including ones that failed to parse.
                    // Split always returns at least one element, so the divisor is never zero.
                    if (valFunction.ToUpper() == "AVG") { vals = vals / selVals.Length; }
                    break;
                default:
                    break;
            }

            return vals.ToString();
        }

        private void Wizard_Finished(bool cancel)
        {
            // The mouse mode is reset whether or not the wizard was cancelled.
            Controller.SetMouseMoveMode(frmDesign.EnumMouseMoveMode.Reset);
            if (cancel == false)
            {
                Debug_Print("gauge wizard finished");
                // Values are loaded before the gauge is shown, so it appears with current data.
                GetGaugeValues();
                // Only a gauge not yet shown gets the default size; rerunning the wizard on a
                // visible gauge keeps its current size.
                if (_UiComponent.Visible == false)
                {
                    // default size
                    double _width = 200;
                    double _height = 200;

                    // From 200×200, Horizontal and Digital become 300×100, Vertical becomes
                    // 100×300, and any other type string keeps 200×200.
                    switch (_UiComponent.GaugeTypeString)
                    {
                        case "Horizontal":
                            _width = _width * 1.5;
                            _height = _height * 0.5;
                            break;
                        case "Vertical":
                            _width = _width * 0.5;
                            _height = _height * 1.5;
                            break;
                        case "Digital":
                            _width = _width * 1.5;
                            _height = _height * 0.5;
                            break;
                    }

                    Width = Convert.ToInt32(_width);
                    Height = Convert.ToInt32(_height);

                }
                _UiComponent.Visible = true;
                UiComponent.BringToFront();
                Selected = true;
            }
            else
            {
                Debug_Print("gauge wizard cancelled");
            }
        }

        /// <summary>
        /// Requests the three keys in turn, each through the same lookup and aggregation as a
        /// request raised by the gauge itself.
        /// </summary>
        internal void GetGaugeValues()
        {
            Value_Requested(ValueRequestedKeyType.MainValue, _UiComponent.MainValueKey, "");
            Value_Requested(ValueRequestedKeyType.MinValue, _UiComponent.MinValueKey, "");
            Value_Requested(ValueRequestedKeyType.MaxValue, _UiComponent.MaxValueKey, "");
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

        internal void ShowWizard()
        {
            // Grid-cell selection lets clicks on the data grid supply ranges, which reach the
            // gauge wizard through UpdateSelection.
            Controller.SetMouseMoveMode(frmDesign.EnumMouseMoveMode.SelectingGridCells);
            _UiComponent.ShowWizard();
        }

        #region Properties

        [Category("Appearance")]
        [Description("Show border around gauge")]
        public bool Border
        {
            get
            {
                return _border;
            }
            set
            {
                _border = value;
                // The cast reaches the UserControl BorderStyle of the gauge control: true gives a
                // single fixed line, false none.
                if (_border)
                {
                    ((UserControl)_UiComponent).BorderStyle = BorderStyle.FixedSingle;
                }
                else
                {
                    ((UserControl)_UiComponent).BorderStyle = BorderStyle.None;
                }
            }

        }
        
        /// <summary>
        /// Fixed text with an ignored setter; the property exists so the grid shows a row with
        /// GaugeEditor attached.
        /// </summary>
        [Category("Gauge")]
        [Description("Open the gauge properties dialog")]
        [Editor(typeof(PropertyGridEditors.GaugeEditor), typeof(UITypeEditor))]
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
#endregion

        [Browsable(false)]
        public override Control UiComponent
        {
            get
            {
                return _UiComponent;
            }
        }

        /// <summary>
        /// Reports the gauge control's own wizard state rather than a field kept here.
        /// </summary>
        [Browsable(false)]
        internal bool WizardVisible { get { return _UiComponent.WizardVisible;} }

        internal void UpdateSelection(string newVal)
        {
            _UiComponent.UpdateSelection(newVal);
        }

        /// <summary>
        /// MemberwiseClone copies references, so the copy shares this ViewPointGauge control;
        /// CopyPropertiesFrom copies member by member into a separate instance.
        /// </summary>
        public Gauge ShallowCopy()
        {
            return (Gauge)this.MemberwiseClone();
        }

        /// <summary>
        /// Copies size, type, style, colours, value keys and label settings, moves the copy by
        /// offset, then requests fresh values so the copy shows data for the copied keys.
        /// </summary>
        internal void CopyPropertiesFrom(Gauge gauge, Point offset)
        {
            Border = gauge.Border;
            Height = gauge.Height;
            Width = gauge.Width;
            _UiComponent.GaugeTypeString = gauge._UiComponent.GaugeTypeString;
            _UiComponent.GaugeStyleString = gauge._UiComponent.GaugeStyleString;
            _UiComponent.BackgroundColor = gauge._UiComponent.BackgroundColor;
            _UiComponent.MainValueKey = gauge._UiComponent.MainValueKey;
            _UiComponent.MinValueKey = gauge._UiComponent.MinValueKey;
            _UiComponent.MaxValueKey = gauge._UiComponent.MaxValueKey;
            _UiComponent.MainValueLabelFormat = gauge._UiComponent.MainValueLabelFormat;
            _UiComponent.MainValueLabelColor = gauge._UiComponent.MainValueLabelColor;
            _UiComponent.MainValueLabelPositionX = gauge._UiComponent.MainValueLabelPositionX;
            _UiComponent.MainValueLabelPositionY = gauge._UiComponent.MainValueLabelPositionY;
            _UiComponent.PropertyString = gauge._UiComponent.PropertyString;
            X = gauge.X + offset.X;
            Y = gauge.Y + offset.Y;
            GetGaugeValues();
        }

    }

}
