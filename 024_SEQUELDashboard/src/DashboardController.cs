/*
 * Drives a dashboard designer: the controller owns the dashboard model and its design form, adds
 * and removes components on the form's work surface, and converts the whole dashboard to and from
 * a dictionary of named sections. Loading reads the sections through ReadWriteUtility and asks the
 * host to prompt for variables. It then runs autorun button actions and builds controls, data
 * sources, gauges and charts in that order, because a chart finds its data source by that source's
 * data number. Saving walks the component list to rebuild the same section layout. Positions are
 * divided by the twips factors there, and loading multiplies by them. Hosted forms, prompts and
 * host or repository storage are reached only through the public events, and most of the wrappers
 * do nothing or return false when no handler is attached.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using SEQUEL.Dashboard.Components;
using System.IO;
using System.Runtime.InteropServices;

namespace SEQUEL.Dashboard
{
    /// <summary>
    /// One controller serves one design form and one dashboard model. NewDashboard must run before
    /// any member that touches the form or the component list, because _frmDesign and
    /// _dashboardObject are first created there and reused by every later call.
    /// </summary>
    public class DashboardController
    {
        // variables
        DashboardObjectClass _dashboardObject;

        /// <summary>
        /// Created once in NewDashboard and kept for the controller's life. Nearly every method
        /// reaches the work surface, the title bar and the dialogs through it, so members called
        /// before NewDashboard find it null.
        /// </summary>
        frmDesign _frmDesign;
        /// <summary>
        /// Read from the design form once, when the form is created. Loading multiplies each stored
        /// coordinate by a factor and saving divides by it, so the two steps undo each other: with
        /// a factor of 2, a stored 50 loads as 100 and saves back as 50.
        /// </summary>
        double _twipsPerPixelX; // used to convert from twips to pixels
        double _twipsPerPixelY; // used to convert from twips to pixels

        /// <summary>
        /// When true, action buttons get no click handler, web pages are disabled, and refresh
        /// rates are not passed on to hosted forms.
        /// </summary>
        internal bool DesignMode;
        /// <summary>
        /// Selects the repository or the local dialog when browsing for graphics. It also sets how
        /// GetValueFromDatagrid matches a gauge key to a sequel object: by repository file name in
        /// this mode, by library and name otherwise.
        /// </summary>
        internal bool RepositoryMode;

        /// <summary>
        /// Filled by copying the constructor's array into a new list, so later changes to the
        /// caller's array do not reach it.
        /// </summary>
        internal List<string> ConfiguredSystems;

        /// <summary>
        /// Per-type counters used only to number new component names, such as Gauge_3.
        /// ClearDashboard sets all of them back to zero, so names restart at 1 on each new or
        /// loaded dashboard. Deleting one component does not lower its counter, so a name is not
        /// handed out twice within one dashboard.
        /// </summary>
        private struct ComponentCountStruct
        {
            internal int ActionButton;
            internal int TextLabel;
            internal int WebPage;
            internal int Graphic;
            internal int SequelObject;
            internal int Gauge;
            internal int Chart;
        }

        ComponentCountStruct ComponentCount;

        /// <summary>
        /// Set by DashboardClosing. While it is true, DeleteComponent skips refreshing the
        /// component combo and the selection, so deletions made during close do no UI work.
        /// </summary>
        internal bool _DashboardClosing = false;
        internal string ActiveSystem = "";

        /// <summary>
        /// True only while LoadDashboard builds components, until it finishes.
        /// EmbedDisplayedSequelObject reads it so that objects and charts embedded during a load
        /// stay unselected.
        /// </summary>
        bool _LoadingDashboard = false;
        /// <summary>
        /// Maps each control's saved Order value to its control for the load in progress.
        /// LoadDashboard replaces it with an empty dictionary each time and SetZorder adds to it,
        /// so Order values must be unique within one file.
        /// </summary>
        Dictionary<short, Control> _ControlLoadZorderDict;

        /// <summary>
        /// Holds the workspace colour, grid settings and title for new dashboards. LoadDefaults
        /// fills it from the host and ApplyDefaults copies it to the model and the form.
        /// </summary>
        internal DashboardDefaults Default = new DashboardDefaults();

        /// <summary>
        /// Replaced on new, clear, load and each non-temporary save. DashboardChanged compares a
        /// freshly built definition against it, section by section.
        /// </summary>
        Dictionary<string, Dictionary<string, string>> _SavedDashboardDefinition; // used to determine if the dashboard has changed

        // events

        public event delSequelObjectGetPropertyEvent SequelObjectGetPropertyEvent;
        /// <summary>
        /// These events hand work to the host, which owns the hosted forms, storage and prompts.
        /// Most wrapper methods below check for a handler first and otherwise fall back to no
        /// action or a false result.
        /// </summary>
        public event delSequelObjectSetPropertyEvent SequelObjectSetPropertyEvent;
        public event delSequelObjectSetRefreshEvent SequelObjectSetRefreshEvent;
        public event delSequelObjectGetGridDataEvent SequelObjectGetGridDataEvent;
        public event delSequelObjectCreateNewChart SequelObjectCreateNewChart;
        public event delSequelObjectLoadChart SequelObjectLoadChart;
        public event delSequelObjectShowPrompt SequelObjectShowPrompt;
        public event delSequelObjectRepromptAll SequelObjectRepromptAll;
        public event delSequelObjectRefreshAll SequelObjectRefreshAll;
        public event delSequelObjectGetVariableDefEvent SequelObjectGetVariableDefEvent;
        public event delShowChartPropertiesEvent ShowChartPropertiesEvent;
        public event delChartGetPropertiesEvent ChartGetPropertiesEvent;
        public event delChartCopyPropertiesEvent ChartCopyPropertiesEvent;

        public event delSequelObjectShowMenuEvent SequelObjectShowMenuEvent;

        public event delGetDefaultsEvent GetDefaultsEvent;
        public event delSaveDefaultsEvent SaveDefaultsEvent;

        public event delBrowseForSequelObjectEvent BrowseForSequelObjectEvent;
        public event delBrowseForSequelDashboardHostEvent BrowseForSequelDashboardHostEvent;
        public event delBrowseForSequelDashboardRepositoryEvent BrowseForSequelDashboardRepositoryEvent;
        public event delBrowseForGraphicFileRepositoryEvent BrowseForGraphicFileRepositoryEvent;

        public event delShowShortcutEvent ShowShortcutEvent;
        public event delDisplaySequelObjectEvent DisplaySequelObjectEvent;
        public event delSequelObjectExistsEvent SequelObjectExistsEvent;
        public event delProcessActionEvent ProcessActionEvent;

        public event delDashboardClosingEvent DashboardClosingEvent;

        public event delSaveDashboardToHostEvent SaveDashboardToHostEvent;
        public event delSaveDashboardToRepositoryEvent SaveDashboardToRepositoryEvent;

        public event delCopyFileFromRepositoryEvent CopyFileFromRepositoryEvent;

        public event delShowHelpEvent ShowHelpEvent;

        /// <summary>
        /// Only stores the mode and the system list; no form or model exists until NewDashboard
        /// runs. A null array makes the List constructor throw ArgumentNullException.
        /// </summary>
        public DashboardController(bool RepositoryMode, string[] ConfiguredSystems)
        {
            System.Console.WriteLine("DashboardControler initialized");
            this.ConfiguredSystems = new List<string>(ConfiguredSystems);
            this.RepositoryMode = RepositoryMode;
        }

        ~DashboardController()
        {

        }

        #region Unmanaged Code

        /// <summary>
        /// Returns the design form's window handle as a 32-bit integer. Reading it before
        /// NewDashboard fails, because _frmDesign is still null at that point.
        /// </summary>
        public int DashboardWindowHandle
        {
            get
            {
                return _frmDesign.Handle.ToInt32();
            }
        }

        #endregion

        #region Dashboard Functions
        /// <summary>
        /// Starts a blank dashboard. The order of steps matters. ClearDashboard removes old
        /// components while the form exists, LoadDefaults fills Default before ApplyDefaults copies
        /// it, and the form is shown before its size is updated. The snapshot is taken last, so a
        /// fresh dashboard compares as unchanged.
        /// </summary>
        public void NewDashboard(string ActiveSystem, bool DesignMode)
        {
            this.ActiveSystem = ActiveSystem;
            this.DesignMode = DesignMode;

            if (_dashboardObject == null)
            {
                _dashboardObject = new DashboardObjectClass(this);
            }

            if (_frmDesign == null)
            {
                _frmDesign = new frmDesign(this);
                _frmDesign.Controller = this;
                // The twips factors are read only when the form is first built; later calls reuse
                // the same values.
                _twipsPerPixelX = _frmDesign.CalculateTwipsToPixelsX();
                _twipsPerPixelY = _frmDesign.CalculateTwipsToPixelsY();
           }


            ClearDashboard();
            LoadDefaults();
            ApplyDefaults();
            _frmDesign.SetupEventHandlers();

            _frmDesign.Show();

            _frmDesign.updateDashboardSize();

            _SavedDashboardDefinition = GetDashboardDefinition();

        }

        /// <summary>
        /// Starts from white, no snapping and a grid of 10. A GetDefaultsEvent handler can
        /// overwrite any of the three by reference; without a handler those fixed values are used.
        /// The title is set to a fixed text and is not taken from the host.
        /// </summary>
        internal void LoadDefaults()
        {
            Color BackColor = System.Drawing.Color.White;
            bool SnapToGrid = false;
            int GridSpacing = 10;

            if(GetDefaultsEvent != null)
            {
                GetDefaultsEvent(ref BackColor, ref SnapToGrid, ref GridSpacing);
            }

            Default.SnapToGrid = SnapToGrid;
            Default.GridSpacing = GridSpacing;
            Default.WorkspaceColor = BackColor;
            Default.DashboardTitle = "Sequel ViewPoint Dashboard";

        }

        /// <summary>
        /// Sends the current workspace colour and grid settings to the host for storage; without a
        /// SaveDefaultsEvent handler nothing happens.
        /// </summary>
        internal void SaveDefaults()
        {
            if(SaveDefaultsEvent != null)
            {
                SaveDefaultsEvent(Default.WorkspaceColor, Default.SnapToGrid, Default.GridSpacing);
            }

        }

        /// <summary>
        /// Copies Default onto the dashboard model, then pushes the model's colour and title to the
        /// form, so the form reflects the model rather than reading Default directly.
        /// </summary>
        internal void ApplyDefaults()
        {
            DashboardObject.DashboardTitle = Default.DashboardTitle;
            DashboardObject.BackColor = Default.WorkspaceColor;
            DashboardObject.GridSpacing = Default.GridSpacing;
            DashboardObject.SnapToGrid = Default.SnapToGrid;

            _frmDesign.PnlWorkSurface.BackColor = DashboardObject.BackColor;
            _frmDesign.Text = DashboardObject.DashboardTitle;
        }



        /// <summary>
        /// Clear existing dashboard settings only.
        /// The UI is unaffected.
        /// </summary>
        public void ClearDashboard()
        {
            // remove componenets
            for (int i = DashboardObject.Components.Count; i > 0; i--)
            {
                // The loop runs from the end because DeleteComponent removes each item from the
                // same list; counting down keeps the remaining indices valid. With three
                // components it deletes index 2, then 1, then 0.
                DeleteComponent(DashboardObject.Components[i - 1]);
            }

            // Blanking the PC and host identity means a later SaveDashboardToPc has no file name
            // and so prompts for one.
            DashboardObject.PcFileName = "";
            DashboardObject.PcFilePath = "";
            DashboardObject.SequelObjectLibrary = "";
            DashboardObject.SequelObjectName = "";
            DashboardObject.SequelObjectDescription = "";
            DashboardObject.RepositoryName = "";
            DashboardObject.RepositoryFilePath = "";
            DashboardObject.RepositoryFileName = "";
            DashboardObject.BackgroundImageFileName = "";

            // Counters restart, so the next component of each kind is named with _1 again.
            ComponentCount.ActionButton = 0;
            ComponentCount.TextLabel = 0;
            ComponentCount.WebPage = 0;
            ComponentCount.Graphic = 0;
            ComponentCount.SequelObject = 0;
            ComponentCount.Gauge = 0;
            ComponentCount.Chart = 0;

            // clear ui
            _frmDesign.Text = DashboardObject.DashboardTitle;
            _frmDesign.UpdatePropertyComponentsCombo();
            _frmDesign.UpdateSelectedDashboardComponents();
            _frmDesign.PnlWorkSurface.Invalidate();

            // Taking the snapshot here makes the empty dashboard the baseline for
            // DashboardChanged.
            _SavedDashboardDefinition = GetDashboardDefinition();
        }


        public void CloseDashboard()
        {
            _frmDesign.Close();
        }


        /// <summary>
        /// Remove and delete a component from the dashboard
        /// and the UI
        /// </summary>
        /// <param name="comp"></param>
        internal void DeleteComponent(Components.BaseComponent comp)
        {
            // All steps share one try block, so an exception in any of them, such as a hosted form
            // that throws on close, skips the rest of that component's cleanup without a message.
            // The UI refresh after the block still runs unless the dashboard is closing.
            try
            {
                // remove UI object
                _frmDesign.PnlWorkSurface.Controls.Remove(comp.UiComponent);

                // remove from list
                DashboardObject.Components.Remove(comp);

                // specific remove
                if (comp.Type == ComponentType.SequelObject)
                {
                    // A sequel object component owns a hosted form, and that form is closed here
                    // along with the component.
                    SequelObjectUi x = (SequelObjectUi)comp;
                    if (x.HostedViewPointForm != null)
                    {
                        x.HostedViewPointForm.Close();
                    }
                }

                if (comp.Type == ComponentType.Graphic)
                {
                    GraphicPictureBox box = (GraphicPictureBox)comp;
                    box.DeleteTempFile();
                }

            }
            catch (Exception)
            {

            }

            if (!_DashboardClosing)
            {
                _frmDesign.UpdatePropertyComponentsCombo();
                _frmDesign.UpdateSelectedDashboardComponents();
            }

        }

        internal DashboardObjectClass DashboardObject
        {
            get { return _dashboardObject; }
            set { _dashboardObject = value; }
        }

        /// <summary>
        /// Sets the closing flag first so that each DeleteComponent call skips its UI refresh. It
        /// then removes every component from the end of the list backwards, which closes the hosted
        /// forms of sequel objects, and only after that tells the host through
        /// DashboardClosingEvent.
        /// </summary>
        internal void DashboardClosing()
        {
            _DashboardClosing = true;

            // remove componenets
            for (int i = DashboardObject.Components.Count; i > 0; i--)
            {
                DeleteComponent(DashboardObject.Components[i - 1]);
            }

            if (DashboardClosingEvent != null)
            {
                DashboardClosingEvent();
            }
        }

        #endregion

        #region VpProcessing

        /// <summary>
        /// All five values are passed by reference, so a handler can fill in the chosen system,
        /// library, name and repository location. Without a handler the caller's values come back
        /// unchanged. IncludeScripts is only forwarded.
        /// </summary>
        internal void BrowseForSequelObject(ref string objSys, ref string objLib, ref string objName, ref string RepositoryFilePath, ref string RepositoryFileName, bool IncludeScripts = false)
        {
            if (BrowseForSequelObjectEvent != null)
            {
                BrowseForSequelObjectEvent(ref objSys, ref objLib, ref objName, ref RepositoryFilePath, ref RepositoryFileName, IncludeScripts);
            }
        }

        internal void BrowseForSequelDashboardHost()
        {
            if (BrowseForSequelDashboardHostEvent != null)
            {
                BrowseForSequelDashboardHostEvent();
            }
        }

        internal void BrowseForSequelDashboardRepository()
        {
            if (BrowseForSequelDashboardRepositoryEvent != null)
            {
                BrowseForSequelDashboardRepositoryEvent();
            }
        }

        /// <summary>
        /// Picks the repository browser in RepositoryMode and the local file dialog otherwise. The
        /// repository branch returns true even when no handler ran, so a true result there does not
        /// show that a file was picked.
        /// </summary>
        internal bool BrowseForGraphicFile(ref string GraphicFile)
        {
            if (RepositoryMode)
            {
                return BrowseForGraphicFileRepository(ref GraphicFile);
            }
            else
            {
                return BrowseForGraphicFilePc(ref GraphicFile);
            }
        }

        private bool BrowseForGraphicFileRepository(ref string GraphicFile)
        {
            if (BrowseForGraphicFileRepositoryEvent != null)
            {
                BrowseForGraphicFileRepositoryEvent(ref GraphicFile);
            }

            return true;
        }

        /// <summary>
        /// Returns false when no handler is attached; otherwise it returns the handler's result,
        /// and FileName may have been changed by reference.
        /// </summary>
        internal bool CopyFileFromRepository(ref string FileName)
        {
            // dashboard designer will copy the repositoryfile to the local hard drive
            bool Success = false;
            if (CopyFileFromRepositoryEvent != null)
            {
                Success = CopyFileFromRepositoryEvent(ref FileName);
            }
            return Success;
        }

        /// <summary>
        /// Shows a single-select open dialog filtered to common image types. On OK the chosen path
        /// replaces GraphicFile and the method returns true. On cancel GraphicFile keeps its old
        /// value and the method returns false. The using block disposes the dialog on both paths.
        /// </summary>
        private bool BrowseForGraphicFilePc(ref string GraphicFile)
        {
            using (OpenFileDialog dlg = new OpenFileDialog())
            {
                dlg.CheckFileExists = true;
                dlg.CheckPathExists = true;
                dlg.Multiselect = false;
                dlg.Title = "Select image file";
                dlg.Filter = "All Graphic Files (*.bmp;*.dib;*.gif;*.jpg;*.jpeg,*.png,*.wmf;*.emf;*.ico;*.cur)|*.bmp;*.dib;*.gif;*.jpg;*.jpeg;*.png;*.wmf;*.emf;*.ico;*.cur|All Files (*.*)|*.*";
                dlg.FilterIndex = 1;
                dlg.RestoreDirectory = true;

                if (dlg.ShowDialog() == DialogResult.OK)
                {
                    GraphicFile = dlg.FileName;
                    return true;
                }
                else
                {
                    return false;
                } 
            }
        }

        /// <summary>
        /// Lets the host build an action string for the given object. Without a handler, objAction
        /// comes back unchanged.
        /// </summary>
        internal void ShowShortcut(string objSys, string objLib, string objName, string RepositoryFilePath, string RepositoryFileName, ref string objAction)
        {
            if (ShowShortcutEvent != null)
            {
                ShowShortcutEvent(objSys, objLib, objName, RepositoryFilePath, RepositoryFileName, ref objAction);
            }
        }

        /// <summary>
        /// Asks the host to show the object inside the control with the given handle, with global
        /// variables and the saved variable values in varDict. Only a true result from the handler
        /// counts as shown, and only then is focus moved back to the design form. No handler means
        /// false, which LoadSequelObject treats by hiding the component.
        /// </summary>
        internal bool DisplaySequelObject(string objSys, string objLib, string objName, string repositoryFile, int handle, bool useGlobalVars, Dictionary<string, string> varDict)
        {
            if (DisplaySequelObjectEvent != null)
            {

                if (DisplaySequelObjectEvent(ref objSys, ref objLib, ref objName, ref repositoryFile, handle, useGlobalVars, varDict))
                {
                    // reset focus to dashboard main form, otherwise, the viewpoint form for the sequel object
                    // will be the focus form
                    _frmDesign.Focus();
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Forwards a data selection to every gauge and chart whose wizard is open; all other
        /// components ignore it. Charts also receive hWnd and gauges do not.
        /// </summary>
        public void viewSelectionChanged(string newVal, int hWnd)
        {
            // called from viewpoint when a selection of data has been made - used by charts and gauges
            foreach (Components.BaseComponent comp in _dashboardObject.Components)
            {
                switch (comp.Type)
                {
                    case ComponentType.Gauge:
                        SEQUEL.Dashboard.Components.Gauge gauge = (Gauge)comp;
                        if (gauge.WizardVisible)
                        {
                            gauge.UpdateSelection(newVal);
                        }
                        break;
                    case ComponentType.Chart:
                        SEQUEL.Dashboard.Components.Chart chart = (Chart)comp;
                        if (chart.WizardVisible)
                        {
                            chart.UpdateSelection(newVal, hWnd);
                        }
                        break;
                    default:
                        break;
                }
            }
        }

        public void EmbedDisplayedSequelObject(ref Form Window, Int32 HostControlHandle, bool SaveVariableValues)
        {
            // this sub is called from the functionsConsole after SEQUEL ViewPoint has success
            // fuly loaded and embedded a form (window). At this point we need to hook up
            // the form as a child to our component (generally a panel).
            bool success = false;
            // The host's form becomes a borderless child that fills its host control. The
            // component is found by comparing each component's UI handle with HostControlHandle.
            // Only the first match is handled, because of the break after the switch.
            Window.TopLevel = false;
            Window.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            Window.Dock = DockStyle.Fill;
            Window.Visible = true;

            foreach (Components.BaseComponent comp in _dashboardObject.Components)
            {
                try
                {
                    // Reading Handle on each component's control is done inside the try, so a
                    // failure there is shown and rethrown like any other.
                    if (comp.UiComponent.Handle.ToInt32() == HostControlHandle)
                    {
                        switch (comp.Type)
                        {
                            case ComponentType.SequelObject:
                                SequelObjectUi sequelObject = null;
                                sequelObject = (SequelObjectUi)comp;
                                // A zero-by-zero panel means the component was just added and has
                                // no saved size, so it takes the window's size. The sequel object
                                // panel is made 24 pixels taller than the window. (Mono gives
                                // a zero-sized control 1 by 1 when it creates its window.)
                                if (sequelObject.UiComponent.Height <= 1 && sequelObject.UiComponent.Width <= 1)
                                {
                                    // new object has been added
                                    sequelObject.UiComponent.Height = Window.Height + 24;
                                    sequelObject.UiComponent.Width = Window.Width;
                                }
                                sequelObject.EmbedHostedViewPointForm(Window);
                                sequelObject.SaveVariableValues = SaveVariableValues;
                                // ShowMenu, RefreshRate and Sorting are assigned their own values
                                // so that their setters run again now that a hosted form exists.
                                // That pushes the settings stored during load into the new form.
                                if (sequelObject.ShowMenu)
                                {
                                    sequelObject.ShowMenu = true; // property get will command the toolbar if not in Design Mode
                                }
                                if (sequelObject.RefreshRate > 0)
                                {
                                    sequelObject.RefreshRate = sequelObject.RefreshRate; // embeds the code in the vp object
                                }
                                if (sequelObject.Sorting.Length > 0)
                                {
                                    sequelObject.Sorting = sequelObject.Sorting; // embeds the code in the vp object
                                }
                                // The panel's visibility comes from the component's stored Visible
                                // value, which LoadSequelObject may have set to false from the
                                // Hidden key.
                                sequelObject.UiComponent.Visible = sequelObject.Visible;
                                sequelObject.ObjectText = Window.Text;
                                // Selection is cleared and set again only outside a load, so
                                // objects embedded while LoadDashboard runs stay unselected.
                                sequelObject.Selected = false;
                                if (!_LoadingDashboard)
                                {
                                    sequelObject.Selected = true; // enables selection of the control on work surface
                                }

                                success = true;
                                break;
                            case ComponentType.Chart:
                                SEQUEL.Dashboard.Components.Chart chart = null;
                                chart = (SEQUEL.Dashboard.Components.Chart)comp;
                                // Unlike a sequel object, a chart takes the window's size only
                                // when its panel is exactly 0 by 0, and it gets no extra height.
                                if (chart.UiComponent.Height == 0 && chart.UiComponent.Width == 0)
                                {
                                    // new object has been added
                                    chart.UiComponent.Height = Window.Height;
                                    chart.UiComponent.Width = Window.Width;
                                }
                                chart.EmbedHostedViewPointForm(Window);
                                chart.UiComponent.Visible = chart.Visible;
                                chart.Selected = false;
                                if (!_LoadingDashboard)
                                {
                                    chart.Selected = true; // enables selection of the control on work surface
                                }

                                success = true;
                                break;
                            default:
                                break;
                        }

                        break;
                    }
                }
                catch (Exception ex)
                {
                    // The error is shown and then rethrown, so the host receives the exception and
                    // any components after this one are not checked.
                    MessageBox.Show("Error in EmbedDisplayedSequelObject : " + ex.Message);
                    throw;
                }
            }

            // No match, or a match of a type other than sequel object or chart, returns without
            // refreshing the selection or repainting the work surface.
            if (!success)
            {
                return;
            }

            _frmDesign.UpdateSelectedDashboardComponents();
            _frmDesign.PnlWorkSurface.Invalidate();
        }

        /// <summary>
        /// Refreshes every gauge whose main, max or min key begins with key, ignoring case. An
        /// empty key matches every gauge. "GALRINOR_0" also matches keys starting "GALRINOR_01".
        /// </summary>
        public void DataChangedEvent(string key)
        {
            // called by a host object when data has changed, this is the entry point to refresh gauges
            Gauge gauge = null;
            // Each gauge is refreshed at most once per call, even when more than one of its three
            // keys matches.
            foreach (Components.BaseComponent comp in _dashboardObject.Components)
            {
                if (comp.Type == ComponentType.Gauge)
                {
                    gauge = (Gauge)comp;
                    if (gauge._UiComponent.MainValueKey.StartsWith(key, StringComparison.CurrentCultureIgnoreCase) ||
                        gauge._UiComponent.MaxValueKey.StartsWith(key, StringComparison.CurrentCultureIgnoreCase) ||
                        gauge._UiComponent.MinValueKey.StartsWith(key, StringComparison.CurrentCultureIgnoreCase))
                    {
                        gauge.GetGaugeValues();
                    }
                }
            }
        }


        /// <summary>
        /// Forwarded to the host unchanged; without a handler the form's menu is left as it is.
        /// </summary>
        internal void SequelObjectShowMenu(Form form, bool ShowMenu)
        {
            if (SequelObjectShowMenuEvent != null)
            {
                SequelObjectShowMenuEvent(form, ShowMenu);
            }
        }

        /// <summary>
        /// Refresh rates reach the hosted form only outside design mode; in design mode the call
        /// does nothing.
        /// </summary>
        internal void SequelObjectSetRefreshRate(Form form, int Seconds)
        {
            if (DesignMode == false)
            {
                if (SequelObjectSetRefreshEvent != null)
                {
                    SequelObjectSetRefreshEvent(form, Seconds);
                }
            }
        }

        /// <summary>
        /// Sorting, clearing the grid selection and series order all go through the same generic
        /// property event, told apart only by the property name string, which here is "Sorting".
        /// </summary>
        internal void SequelObjectSetSorting(Form form, string Sorting)
        {
            if (SequelObjectSetPropertyEvent != null)
            {
                SequelObjectSetPropertyEvent(form, "Sorting", Sorting); // embeds the code in the vp object
            }
        }

        internal void SequelObjectClearGridSelection(Form form)
        {
            if (SequelObjectSetPropertyEvent != null)
            {
                SequelObjectSetPropertyEvent(form, "ClearGridSelection", "");
            }
        }

        /// <summary>
        /// The host fills seriesOrder by reference as text, and the text is parsed as a short, so
        /// the handler must return a whole number within the range of a short.
        /// </summary>
        internal short ChartGetSeriesOrder(Form form)
        {
            string seriesOrder = "";
            if (SequelObjectGetPropertyEvent != null)
            {
                SequelObjectGetPropertyEvent(form, "SeriesOrder", ref seriesOrder);
            }
            return short.Parse(seriesOrder);
        }

        internal void ChartSetSeriesOrder(Form form, short seriesOrder)
        {
            if (SequelObjectSetPropertyEvent != null)
            {
                SequelObjectSetPropertyEvent(form, "SeriesOrder", seriesOrder.ToString());
            }
        }


        /// <summary>
        /// Parses a gauge value key. Example: "GALRINOR_0:0|0|6|0:SUM" gives column 0, column2 1, row 6,
        /// row2 1 and func "SUM". The second column and row get +1, so the upper bounds are
        /// exclusive. The return is "Invalid" on any parse failure or when fewer than two ':' parts
        /// are given.
        /// </summary>
        internal string GetValueFromDatagrid(string valKey, out string func)
        {
            // format GALRINOR_0:0|0|6|0:SUM
            string Ret = "";
            string valueKey = "";
            string coord = "";
            string galrinorSystem = "";
            string galrinorLib = "";
            string galrinorGd = "";
            func = "";

            try
            {
                // Only the first three ':' parts are used; a fourth or later part is ignored.
                string[] splitKey = valKey.Split(':');
                if (splitKey.Length < 2)
                {
                    return "Invalid";
                }

                valueKey = splitKey[0]; // must be GALRINOR_0
                coord = splitKey[1]; // must be 0|0|6|0

                double testDouble;
                // A numeric first part is a constant rather than a data reference. It is returned
                // as typed before the coordinates are read: "75.5:x" gives "75.5" and leaves func
                // empty.
                if(Double.TryParse(valueKey, out testDouble))
                {
                    // handle constant value entry
                    return valueKey;
                }

                // Fewer than four '|' parts, or a part that is not a whole number, throws here,
                // and the catch turns that into "Invalid".
                string[] splitCoord = coord.Split('|');
                int column = Int32.Parse(splitCoord[0]);
                int column2 = Int32.Parse(splitCoord[1]) + 1;
                int row = Int32.Parse(splitCoord[2]);
                int row2 = Int32.Parse(splitCoord[3]) + 1;

                // check for function
                if (splitKey.Length > 2)
                {
                    // With "GALRINOR_0:0|0|6|0:SUM" func becomes "SUM"; with only two parts it
                    // stays empty.
                    func = splitKey[2];
                }


                // Outside RepositoryMode the first part must have exactly three '/' parts
                // (system/library/name); "A/B" or "A/B/C/D" gives "Invalid".
                if (!RepositoryMode)
                {
                    // gauge is (systemTypeKey / library / objectName )
                    string[] splitGauge = valueKey.Split('/');
                    if (splitGauge.Length != 3)
                    {
                        return "Invalid";
                    }
                    galrinorSystem = splitGauge[0];
                    galrinorLib = splitGauge[1];
                    galrinorGd = splitGauge[2];
                    if (!ParseSequelObjectFromString(valueKey, ref galrinorSystem, ref galrinorLib, ref galrinorGd) == true)
                    {
                        return "Invalid";
                    }
                }

                SequelObjectUi foundSeqObj = null;
                // The first sequel object that matches is asked for the cell range, and the loop
                // stops there. In repository mode the whole first part must equal the object's
                // repository file name, ignoring case. Otherwise the key's library and name must
                // equal the object's, ignoring case.
                foreach (Components.BaseComponent comp in _dashboardObject.Components)
                {
                    if (comp.Type == ComponentType.SequelObject)
                    {
                        foundSeqObj = (SequelObjectUi)comp;
                        if (RepositoryMode)
                        {
                            // check repository only
                            if (valueKey.Equals(foundSeqObj.SequelRepositoryFile, StringComparison.OrdinalIgnoreCase))
                            {
                                // match found
                                if (SequelObjectGetGridDataEvent != null)
                                {
                                    SequelObjectGetGridDataEvent(foundSeqObj.HostedViewPointForm, column, row, column2, row2, out Ret);
                                }
                                break;
                            }
                        }
                        else
                        {
                            // check system, library and gd
                            if (galrinorLib.Equals(foundSeqObj.SequelObjectLibrary, StringComparison.OrdinalIgnoreCase) &&
                                galrinorGd.Equals(foundSeqObj.SequelObjectName, StringComparison.OrdinalIgnoreCase))
                            {
                                if (SequelObjectGetGridDataEvent != null)
                                {
                                    SequelObjectGetGridDataEvent(foundSeqObj.HostedViewPointForm, column, row, column2, row2, out Ret);
                                }
                                break;
                            }
                        }
                    }
                }

                // When no object matches, or no handler is attached, Ret is still empty and the
                // method returns "" rather than "Invalid".
                return Ret;
            }
            catch (Exception)
            {

                return "Invalid";
            }
        }

        /// <summary>
        /// Reads the chart's SelectedData as column|column2|row|row2 and adds one to each upper
        /// bound, as GetValueFromDatagrid does. It then finds the sequel object whose hosted form
        /// handle equals the chart's DatasourceHandle and asks the host to draw a chart for that
        /// range into the given handle. "1|3|0|9" sends columns 1 to 4 and rows 0 to 10. The method
        /// returns true even when no data source matched; only an exception gives false.
        /// </summary>
        internal bool CreateNewChart(Components.Chart chart, int handle)
        {
            string Data = chart.SelectedData;
            string Datasource = chart.DataSource;

            try
            {
                // get the data source form
                string[] splitCoord = chart.SelectedData.Split('|');
                int column = Int32.Parse(splitCoord[0]);
                int column2 = Int32.Parse(splitCoord[1]) + 1;
                int row = Int32.Parse(splitCoord[2]);
                int row2 = Int32.Parse(splitCoord[3]) + 1;

                SequelObjectUi SeqObjUi = null;
                foreach (BaseComponent comp in _dashboardObject.Components)
                {
                    if (comp.Type == ComponentType.SequelObject)
                    {
                        SeqObjUi = (SequelObjectUi)comp;
                        if (SeqObjUi.HostedViewPointForm.Handle.ToInt32() == chart.DatasourceHandle)
                        {
                            if (SequelObjectCreateNewChart != null)
                            {
                                SequelObjectCreateNewChart(SeqObjUi.HostedViewPointForm, column, row, column2, row2, handle);
                            }
                            break;
                        }
                    }
                }

                return true;
            }
            catch (Exception)
            {

                return false;
            }
        }

        /// <summary>
        /// Passes the chart's hosted form to the host's chart properties dialog.
        /// </summary>
        internal void ShowChartProperties(Form form)
        {
            ShowChartPropertiesEvent(form);
        }


        /// <summary>
        /// Replaces the current dashboard with the one stored in FileName. The old components are
        /// cleared and the identity fields set before the file is read. An unreadable file or a
        /// false prompt result therefore returns false with an empty dashboard, not the old one.
        /// </summary>
        public bool LoadDashboard(string FileName, string SequelObjectLibrary = "", string SequelObjectName = "", string SequelObjectDescription = "",
            string RepositoryName = "", string RepositoryFileName = "", string RepositoryFilePath = "")
        {

            Dictionary<string, Dictionary<string, string>> dict;

            // ClearDashboard needs the design form, so NewDashboard must have run before any load.
            ClearDashboard();

            _ControlLoadZorderDict = new Dictionary<short, Control>();

            DashboardObject.SequelObjectLibrary = SequelObjectLibrary;
            DashboardObject.SequelObjectName = SequelObjectName;
            DashboardObject.SequelObjectDescription = SequelObjectDescription;
            DashboardObject.RepositoryName = RepositoryName;
            DashboardObject.RepositoryFilePath = RepositoryFilePath;
            DashboardObject.RepositoryFileName = RepositoryFileName;

            // A null result means the file could not be read, and the load stops before any
            // prompt.
            dict = ReadWriteUtility.ReadDashboard(FileName);
            if (dict == null)
            {
                return false;
            }

            ValidateLoadOrder();

            // The host reports success through SequelObjectShowPrompt. With no handler attached,
            // PromptForVariables returns false and the load stops here.
            if (!PromptForVariables(dict))
            {
                return false;
            }

            // From here until the end of the method, objects embedded by the host stay unselected.
            _LoadingDashboard = true;

            // dashboard properties
            Dictionary<string, string> dictDash;
            dict.TryGetValue("Dashboard", out dictDash);
            SetDashboardProperties(dictDash);

            // check for auto run actions
            int CtrlCount = 0;
            // The first pass runs autorun actions over Control_1, Control_2 and so on before any
            // component is built, while the dashboard is still empty. Numbering must be unbroken:
            // a missing Control_3 ends the scan even if Control_4 exists.
            while (true)
            {
                CtrlCount++;
                if(dict.TryGetValue("Control_" + CtrlCount.ToString(), out dictDash))
                {
                    string controlType;
                    if (dictDash.TryGetValue("Type", out controlType))
                    {
                        if (controlType == "Button")
                        {
                            string autorun;
                            if (dictDash.TryGetValue("Autorun", out autorun))
                            {
                                if (autorun == "Yes")
                                {
                                    string Action;
                                    if (dictDash.TryGetValue("Action", out Action))
                                    {
                                        ProcessActionButtonCommand(Action);
                                    }
                                }
                            }
                        }
                    }
                }
                else
                {
                    // there are no more configured controls at this level
                    break;
                }
            }

            // dashboard components
            CtrlCount = 0;
            // The second pass walks the same Control_n sections, this time building each control;
            // LoadControl ignores types it does not know.
            while (true)
            {
                CtrlCount++;
                if (dict.TryGetValue("Control_" + CtrlCount.ToString(), out dictDash))
                {
                    LoadControl(dictDash);
                }
                else
                {
                    // there are no more configured controls at this level
                    break;
                }
            }

            // sequel objects
            int SequelCount = 0;
            // Data sources are numbered "Data", "Data1", "Data2" and so on. Each pairs with
            // "Variables", "Variables1" and so on, and the number becomes the object's
            // GalrinorDataNumber, which the charts use.
            while (true)
            {
                string keyVal = "Data";
                if (SequelCount > 0)
                {
                    keyVal += SequelCount.ToString();
                }

                // A data number with no Data section ends the scan, so Data2 is never read if
                // Data1 is missing.
                if (dict.TryGetValue(keyVal, out dictDash))
                {
                    string keyValVar = "Variables";
                    if (SequelCount > 0)
                    {
                        keyValVar += SequelCount.ToString();
                    }

                    Dictionary<string, string> dictVar;
                    // A missing Variables section leaves dictVar null, and that null is passed on
                    // as the saved variable values.
                    dict.TryGetValue(keyValVar, out dictVar);

                    LoadSequelObject(dictDash, SequelCount, dictVar);
                }
                else
                {
                    break;
                }

                SequelCount++;
            }

            // gauges
            int GaugeCount = 0;
            // Gauge sections start at Gauge1 and stop at the first gap, in the same way as
            // Control_n.
            while (true)
            {
                GaugeCount++;
                if (dict.TryGetValue("Gauge" + GaugeCount.ToString(), out dictDash))
                {
                    LoadGauge(dictDash);
                }
                else
                {
                    break;
                }
            }


            // charts loaded after data sources
            foreach (string key in dict.Keys)
            {
                // Any key starting with "Graph" is a chart, taken in the dictionary's own order.
                // The full key is passed on because LoadChart reads the data number after its '_'.
                if (key.StartsWith("Graph"))
                {
                    if (dict.TryGetValue(key, out dictDash))
                    {
                        LoadChart(dictDash, FileName, key);
                    }
                }
            }


            _frmDesign.UpdateSelectedDashboardComponents();

            // A dashboard opened from the host or repository, which has a non-empty object name,
            // gets no PC file name, so the next PC save prompts. One opened from disk remembers
            // its file and folder.
            if (SequelObjectName == "")
            {
                DashboardObject.PcFileName = System.IO.Path.GetFileName(FileName);
                DashboardObject.PcFilePath = System.IO.Path.GetDirectoryName(FileName);
            }
            else
            {
                DashboardObject.PcFileName = "";
                DashboardObject.PcFilePath = "";
            }

            // The snapshot is taken after all components exist, so the freshly loaded dashboard
            // compares as unchanged.
            _SavedDashboardDefinition = GetDashboardDefinition();
            _frmDesign.EnableSave(true);
            _LoadingDashboard = false;

            _frmDesign.updateDashboardSize();

            return true;
        }


        /// <summary>
        /// For each Data section that has a View, collects "/V:" plus the view and a tab-joined
        /// list of the saved variable names, then hands both arrays to the host's prompt. Data
        /// sections without a View, such as web pages, add nothing, but the scan still moves to the
        /// next number. A Data section with View "S/L/G" and a Variables section holding keys A and
        /// B give "/V:S/L/G" and "A\tB\t".
        /// </summary>
        private bool PromptForVariables(Dictionary<string, Dictionary<string, string>> dict)
        {
            // build array list of view/rfs combinations
            List<String> ObjArray = new List<string>();
            Dictionary<string, string> dictData;

            int Count = 0;
            List<string> VarList = new List<string>();
            while (true)
            {
                string keyVal = "Data";
                if (Count > 0)
                {
                    keyVal += Count.ToString();
                }

                if (dict.TryGetValue(keyVal, out dictData))
                {
                    string view;
                    if (dictData.TryGetValue("View", out view))
                    {
                        ObjArray.Add("/V:" + view);
                        VarList.Add(GetSavedVariables(Count, dict));
                    }
                }
                else
                {
                    break;
                }
                Count++;
            }

            string[] ObjectArray = ObjArray.ToArray();
            string[] Variables = VarList.ToArray();

            bool Versioned = false;
            if (SequelObjectShowPrompt != null)
            {
                SequelObjectShowPrompt(ObjectArray, Variables, ref Versioned);
            }

            // The result is whatever the handler puts into Versioned; without a handler it stays
            // false.
            return Versioned;
        }


        /// <summary>
        /// Builds the variable name list for the given data number, reading Variables for 0 and
        /// Variables2 for 2. Each key is followed by a tab, so the string ends with one, and values
        /// are left out. A missing or null section gives an empty string.
        /// </summary>
        private string GetSavedVariables(int dataCount, Dictionary<string, Dictionary<string, string>> dict)
        {
            string rtnValue = "";

            Dictionary<string, string> dictVar;
            string keyValVar = "Variables";
            if (dataCount > 0)
            {
                keyValVar += dataCount.ToString();
            }
            if (dict.TryGetValue(keyValVar, out dictVar))
            {
                if (dictVar == null)
                {
                    return "";
                }

                foreach (KeyValuePair<string, string> pair in dictVar)
                {
                    rtnValue += pair.Key + "\t" ;
                }
            }

            return rtnValue;
        }

        /// <summary>
        /// ApplyDefaults runs first, so any setting the file lacks keeps its default value rather
        /// than the previous dashboard's.
        /// </summary>
        private void SetDashboardProperties(Dictionary<string, string> dict)
        {
            ApplyDefaults();

            string val;

            // set title
            if (dict.TryGetValue("Caption", out val))
            {
                _dashboardObject.DashboardTitle = val;
                _frmDesign.Text = DashboardObject.DashboardTitle;
            }

            // set back color
            if (dict.TryGetValue("BackColor", out val))
            {
                try
                {
                    // The colour is stored as an OLE colour number. A value that does not parse
                    // leaves the default colour in place.
                    _dashboardObject.BackColor = System.Drawing.ColorTranslator.FromOle(Int32.Parse(val));
                    _frmDesign.PnlWorkSurface.BackColor = DashboardObject.BackColor;
                }
                catch (Exception)
                {

                }
            }


            // set logging
            if (dict.TryGetValue("Logging", out val))
            {
                if (val == "Y")
                {
                    _dashboardObject.Logging = true;
                }
                else
                {
                    _dashboardObject.Logging = false;
                }
            }

            // set dashboard location
            if (dict.TryGetValue("Location", out val))
            {
                // "0,0,0,0" is the marker that GetDashboardProperties writes for a maximized form.
                if (val == "0,0,0,0")
                {
                    _frmDesign.WindowState = FormWindowState.Maximized;
                }
                else
                {
                    // The stored values are left, top, width and height, each multiplied by its
                    // factor. If the resulting rectangle does not fit wholly inside one screen's
                    // working area, only the position is reset to 0,0 and the size is kept.
                    string[] points = val.Split(',');
                    _frmDesign.Left = Convert.ToInt32(Int32.Parse(points[0]) * _twipsPerPixelX);
                    _frmDesign.Top = Convert.ToInt32(Int32.Parse(points[1]) * _twipsPerPixelY);
                    _frmDesign.Width = Convert.ToInt32(Int32.Parse(points[2]) * _twipsPerPixelX);
                    _frmDesign.Height = Convert.ToInt32(Int32.Parse(points[3]) * _twipsPerPixelY);
                    if (IsOnScreen(_frmDesign) == false)
                    {
                        _frmDesign.Left = 0;
                        _frmDesign.Top = 0;
                    }
                    _frmDesign.WindowState = FormWindowState.Normal;
                }
            }



            // Only "Y" and "N" are recognised; any other value keeps the default.
            if (dict.TryGetValue("SnapToGrid", out val))
            {
                switch (val)
                {
                    case "Y":
                        _dashboardObject.SnapToGrid = true;
                        break;
                    case "N":
                        _dashboardObject.SnapToGrid = false;
                        break;
                    default:
                        break;
                }
            }

            int GridSpacing;
            if (dict.TryGetValue("GridSpacing", out val))
            {
                if (Int32.TryParse(val, out GridSpacing))
                {
                    // Spacing outside 3 to 99 is ignored: 2 and 100 are both rejected, 3 and 99
                    // are accepted.
                    if (GridSpacing > 2 && GridSpacing < 100)
                    {
                        _dashboardObject.GridSpacing = GridSpacing;
                    }
                }
            }
        }

        /// <summary>
        /// Dispatches on the Type value. A section with no Type, or with a type not listed here,
        /// adds nothing.
        /// </summary>
        private void LoadControl(Dictionary<string, string> dict)
        {
            string val;

            // check for config type
            if (dict.TryGetValue("Type", out val))
            {
                switch (val)
                {
                    case "Button":
                        LoadActionButton(dict);
                        break;
                    case "Picture":
                        LoadGraphicPictureBox(dict);
                        break;
                    case "Text":
                        LoadTextLabel(dict);
                        break;
                    case "WebPage":
                        LoadWebPage(dict);
                        break;
                    default:
                        break;
                }
            }
        }

        /// <summary>
        /// Builds an action button from its Control_n section. Every key is optional, but Location,
        /// Order, LoadOrder and the colours must hold whole numbers when present. Autorun and
        /// Hidden act only on the "Yes" and "No" text that GetActionButtonProperties writes.
        /// </summary>
        private void LoadActionButton(Dictionary<string, string> dict)
        {
            ActionButton ctrl;
            string val;

            ctrl = AddActionButtonComponent();
            ctrl.Selected = false; // due to control add

            // set text
            if (dict.TryGetValue("Text", out val))
            {
                ctrl.Text = val;
            }

            // set location
            if (dict.TryGetValue("Location", out val))
            {
                // Location is left,top,width,height in stored units. With a factor of 2,
                // "10,20,60,15" places the button at 20,40 and sizes it 120 by 30.
                string[] points = val.Split(',');
                ctrl.X = Convert.ToInt32(Int32.Parse(points[0]) * _twipsPerPixelX);
                ctrl.Y = Convert.ToInt32(Int32.Parse(points[1]) * _twipsPerPixelY);
                ctrl.Width = Convert.ToInt32(Int32.Parse(points[2]) * _twipsPerPixelX);
                ctrl.Height = Convert.ToInt32(Int32.Parse(points[3]) * _twipsPerPixelY);
            }

            // bring to front
            if (dict.TryGetValue("Order", out val))
            {
                // Order is applied right after the control exists, so SetZorder can slot it among
                // the controls loaded before it.
                SetZorder(val, ctrl.UiComponent);
            }

            if (dict.TryGetValue("LoadOrder", out val))
            {
                ctrl.LoadOrder = Int32.Parse(val);
            }


            // backcolor
            if (dict.TryGetValue("BackColor", out val))
            {
                ctrl.BackColor = System.Drawing.ColorTranslator.FromOle(Int32.Parse(val));
            }

            // text color
            if (dict.TryGetValue("Color", out val))
            {
                ctrl.ForeColor = System.Drawing.ColorTranslator.FromOle(Int32.Parse(val));
            }

            // font name
            string fontName;
            dict.TryGetValue("FontName", out fontName);

            // font size
            string fontSize;
            dict.TryGetValue("FontSize", out fontSize);

            // font bold
            string fontBold;
            // Missing style flags default to "False", the same text that bool values give when
            // saved.
            if (!dict.TryGetValue("FontBold", out fontBold))
            {
                fontBold = "False";
            }

            string fontItalic;
            if (!dict.TryGetValue("FontItalic", out fontItalic))
            {
                fontItalic = "False";
            }

            string fontUnderline;
            if (!dict.TryGetValue("FontUnderline", out fontUnderline))
            {
                fontUnderline = "False";
            }

            string fontStrikeout;
            if (!dict.TryGetValue("FontStrikeout", out fontStrikeout))
            {
                fontStrikeout = "False";
            }

            SetFontProperties(ctrl.UiComponent, fontName, fontSize, fontBold, fontItalic, fontUnderline, fontStrikeout);

            // action
            string action;
            if (dict.TryGetValue("Action", out action))
            {
                ctrl.Action = action;
            }

            // A present Autorun value other than "Yes" turns autorun off; a missing key leaves the
            // button's default.
            string autorun;
            if (dict.TryGetValue("Autorun", out autorun))
            {
                if (autorun == "Yes")
                {
                    ctrl.Autorun = true;
                }
                else
                {
                    ctrl.Autorun = false;
                }
            }

            // Hide from end user. Property is absent if not set.
            string hide;
            // Hidden works the same way: "Yes" hides the button, any other present value shows it.
            if (dict.TryGetValue("Hidden", out hide))
            {
                if (hide == "Yes")
                {
                    ctrl.Visible = false;
                }
                else
                {
                    ctrl.Visible = true;
                }
            }

        }

        /// <summary>
        /// Builds a text label the same way as LoadActionButton. Here the colours go to
        /// BackgroundColor and TextColor, and there is no action, autorun or hidden flag.
        /// </summary>
        private void LoadTextLabel(Dictionary<string, string> dict)
        {
            TextLabel ctrl;
            string val;

            ctrl = AddTextLabelComponent();
            ctrl.Selected = false; // due to control add
            ctrl.Border = false; // due to control add

            // set text
            if (dict.TryGetValue("Text", out val))
            {
                ctrl.Text = val;
            }

            // set location
            if (dict.TryGetValue("Location", out val))
            {
                string[] points = val.Split(',');
                ctrl.X = Convert.ToInt32(Int32.Parse(points[0]) * _twipsPerPixelX);
                ctrl.Y = Convert.ToInt32(Int32.Parse(points[1]) * _twipsPerPixelY);
                ctrl.Width = Convert.ToInt32(Int32.Parse(points[2]) * _twipsPerPixelX);
                ctrl.Height = Convert.ToInt32(Int32.Parse(points[3]) * _twipsPerPixelY);
            }

            // bring to front
            if (dict.TryGetValue("Order", out val))
            {
                SetZorder(val, ctrl.UiComponent);
            }

            if (dict.TryGetValue("LoadOrder", out val))
            {
                ctrl.LoadOrder = Int32.Parse(val);
            }


            if (dict.TryGetValue("BackColor", out val))
            {
                ctrl.BackgroundColor = System.Drawing.ColorTranslator.FromOle(Int32.Parse(val));
            }

            // text color
            if (dict.TryGetValue("Color", out val))
            {
                ctrl.TextColor = System.Drawing.ColorTranslator.FromOle(Int32.Parse(val));
            }

            // font name
            string fontName;
            dict.TryGetValue("FontName", out fontName);

            // font size
            string fontSize;
            dict.TryGetValue("FontSize", out fontSize);

            // font bold
            string fontBold;
            if (!dict.TryGetValue("FontBold", out fontBold))
            {
                fontBold = "False";
            }

            string fontItalic;
            if (!dict.TryGetValue("FontItalic", out fontItalic))
            {
                fontItalic = "False";
            }

            string fontUnderline;
            if (!dict.TryGetValue("FontUnderline", out fontUnderline))
            {
                fontUnderline = "False";
            }

            string fontStrikeout;
            if (!dict.TryGetValue("FontStrikeout", out fontStrikeout))
            {
                fontStrikeout = "False";
            }

            SetFontProperties(ctrl.UiComponent, fontName, fontSize, fontBold, fontItalic, fontUnderline, fontStrikeout);

            // border
            if (dict.TryGetValue("Border", out val))
            {
                // The border is turned on only when the Border value equals "true" ignoring case,
                // which matches the True/False text that GetTextLabelProperties writes.
                if (string.Compare(val, "true", true) == 0)
                {
                    ctrl.Border = true;
                }
            }
        }

        /// <summary>
        /// A picture marked Background "yes", in any case, is not built as a component. Only its
        /// file name is stored on the model, and the rest of the section, location and order
        /// included, is ignored. Other pictures are added at the stored location.
        /// </summary>
        private void LoadGraphicPictureBox(Dictionary<string, string> dict)
        {
            GraphicPictureBox ctrl = null;
            string val;

            // see if it is a background image
            if(dict.TryGetValue("Background", out val))
            {
                if(val.ToLower() == "yes")
                {
                    string Picture;
                    if(dict.TryGetValue("Picture", out Picture))
                    {
                        DashboardObject.BackgroundImageFileName = Picture;
                    }

                    // quit
                    return;

                }
            }

            // set location
            int X = 0;
            int Y = 0;
            int Width = 0;
            int Height = 0;
            // A missing Location leaves all four values at zero, and AddGraphicPictureBoxComponent
            // then keeps the size the component was created with.
            if (dict.TryGetValue("Location", out val))
            {
                string[] points = val.Split(',');
                X = Convert.ToInt32(Int32.Parse(points[0]) * _twipsPerPixelX);
                Y = Convert.ToInt32(Int32.Parse(points[1]) * _twipsPerPixelY);
                Width = Convert.ToInt32(Int32.Parse(points[2]) * _twipsPerPixelX);
                Height = Convert.ToInt32(Int32.Parse(points[3]) * _twipsPerPixelY);
            }           

            // picture file
            if (dict.TryGetValue("Picture", out val))
            {
                try
                {
                    ctrl = AddGraphicPictureBoxComponent(val, X, Y, Height, Width);
                    if (ctrl == null)
                    {
                        return;
                    }
                    ctrl.Selected = false; // due to control add
                }
                catch (Exception ex)
                {
                    string Msg = "Unable to load graphic file.";
                    // A load failure shows a warning naming the file. An exception message that
                    // starts with "Could not find " is reported as a missing file; any other
                    // message gets the general text.
                    if (ex.Message.StartsWith("Could not find "))
                    {
                        Msg = "Graphic file not found.";
                    }

                    Msg = val + Environment.NewLine + Msg;
                    MessageBox.Show(_frmDesign, Msg, "SEQUEL Dashboard", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    DeleteComponent(ctrl);
                    return;
                }
            }

            // bring to front
            if (dict.TryGetValue("Order", out val))
            {
                SetZorder(val, ctrl.UiComponent);
            }

            if (dict.TryGetValue("LoadOrder", out val))
            {
                ctrl.LoadOrder = Int32.Parse(val);
            }
        }


        /// <summary>
        /// Called for Control_n sections of type WebPage, and by LoadSequelObject for Data sections
        /// that hold a URL but no View. When adding the page fails, the user is warned and nothing
        /// further is set.
        /// </summary>
        private void LoadWebPage(Dictionary<string, string> dict)
        {
            WebPage ctrl = null;
            string val;

            // set location
            int X = 0;
            int Y = 0;
            int Width = 0;
            int Height = 0;
            if (dict.TryGetValue("Location", out val))
            {
                string[] points = val.Split(',');
                X = Convert.ToInt32(Int32.Parse(points[0]) * _twipsPerPixelX);
                Y = Convert.ToInt32(Int32.Parse(points[1]) * _twipsPerPixelY);
                Width = Convert.ToInt32(Int32.Parse(points[2]) * _twipsPerPixelX);
                Height = Convert.ToInt32(Int32.Parse(points[3]) * _twipsPerPixelY);
            }

            // url
            if (dict.TryGetValue("URL", out val))
            {
                try
                {
                    ctrl = AddWebPageComponent(val, X, Y, Height, Width);
                    ctrl.Selected = false; // due to control add
                }
                catch (Exception)
                {
                    string Msg = "Unable to add web page.";
                    Msg = val + Environment.NewLine + Msg;
                    MessageBox.Show(_frmDesign, Msg, "SEQUEL Dashboard", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    DeleteComponent(ctrl);
                    return;
                }
            }

            // bring to front
            if (dict.TryGetValue("Order", out val))
            {
                SetZorder(val, ctrl.UiComponent);
            }

            if (dict.TryGetValue("LoadOrder", out val))
            {
                ctrl.LoadOrder = Int32.Parse(val);
            }

        }

        /// <summary>
        /// Each style flag is set only by the exact text "True", which is what bool.ToString gives
        /// on save, so "true" or "Yes" leaves the flag off. A new Font is built on every call, so
        /// the font name is always replaced from fontname.
        /// </summary>
        private void SetFontProperties(Control ctrl, string fontname, string fontsize, string fontbold, string fontitalic, string fontunderline, string fontstrikeout)
        {
            FontStyle style = FontStyle.Regular;
            if (fontbold == "True")
                style |= FontStyle.Bold;
            if (fontitalic == "True")
                style |= FontStyle.Italic;
            if (fontunderline == "True")
                style |= FontStyle.Underline;
            if (fontstrikeout == "True")
                style |= FontStyle.Strikeout;

            // A size that does not parse keeps the control's current size, so an empty FontSize on
            // a 9-point control leaves it at 9 points.
            float sizeF;
            if (!float.TryParse(fontsize, out sizeF))
            {
                sizeF = ctrl.Font.Size; // leave the designer set font size as is
            }

            Font font = new System.Drawing.Font(fontname, sizeF, style);
            ctrl.Font = font;
        }


        /// <summary>
        /// Builds a sequel object from a Data section whose View is system/library/name and records
        /// its data number for chart lookup. It then applies layout and display flags and asks the
        /// host to display the object in the new panel. A section with a URL but no View is handed
        /// to LoadWebPage, and a section with neither adds nothing.
        /// </summary>
        private void LoadSequelObject(Dictionary<string, string> dict, int galrinorDataNumber, Dictionary<string, string> varDict)
        {
            // id property
            // Format system/library/gd
            string val;
            string systemName = "";
            string libName = "";
            string gdName = "";
            if (dict.TryGetValue("View", out val))
            {
                // View needs at least three '/' parts, and only the first three are used.
                string[] splitView = val.Split('/');
                systemName = splitView[0];
                libName = splitView[1];
                gdName = splitView[2];
            }
            else
            {
                // check for old data spec of a web page
                if (dict.TryGetValue("URL", out val))
                {
                    LoadWebPage(dict);
                    return;
                }
                return;
            }

            SequelObjectUi ctrl;
            ctrl = AddSequelObjectComponent(systemName, libName, gdName);
            // The data number ties this object to its Data section; LoadChart matches Graph
            // sections against it.
            ctrl.GalrinorDataNumber = galrinorDataNumber;

            // id property
            string rfs;
            if (dict.TryGetValue("RepositoryFile", out rfs))
            {
                ctrl.SequelRepositoryFile = rfs;
            }

            // set location
            if (dict.TryGetValue("Location", out val))
            {
                string[] points = val.Split(',');
                ctrl.X = Convert.ToInt32(Int32.Parse(points[0]) * _twipsPerPixelX);
                ctrl.Y = Convert.ToInt32(Int32.Parse(points[1]) * _twipsPerPixelY);
                ctrl.Width = Convert.ToInt32(Int32.Parse(points[2]) * _twipsPerPixelX);
                ctrl.Height = Convert.ToInt32(Int32.Parse(points[3]) * _twipsPerPixelY);
            }

            // bring to front
            if (dict.TryGetValue("Order", out val))
            {
                SetZorder(val, ctrl.UiComponent);
            }

            if (dict.TryGetValue("LoadOrder", out val))
            {
                ctrl.LoadOrder = Int32.Parse(val);
            }

            // show menu
            if (dict.TryGetValue("ShowToolbar", out val))
            {
                // ShowToolbar can only turn the menu on and ShowBorder can only turn the border
                // off, matching the "Y"/"N" text from ConvertBoolToYN. Absent keys keep the
                // component's defaults.
                if (val == "Y")
                {
                    ctrl.ShowMenu = true;
                }
            }

            // show border
            if (dict.TryGetValue("ShowBorder", out val))
            {
                if (val == "N")
                {
                    ctrl.Border = false;
                }
            }

            // Hide from end user. Property is absent if not set.
            string hide;
            if (dict.TryGetValue("Hidden", out hide))
            {
                if (hide == "Y")
                {
                    ctrl.Visible = false;
                }
            }


            // set refresh Rate
            if (dict.TryGetValue("RefreshRate", out val))
            {
                // RefreshRate and Sorting are stored now and pushed into the hosted form later,
                // when EmbedDisplayedSequelObject assigns them again.
                ctrl.RefreshRate = Int32.Parse(val);
            }

            // set sorting
            if (dict.TryGetValue("Sort", out val))
            {
                ctrl.Sorting = val;
            }

            
            // ready to display sequel object
            if (!DisplaySequelObject(systemName, libName, gdName, rfs, ctrl.UiComponent.Handle.ToInt32(), true, varDict))
            {
                // A false result from DisplaySequelObject, which is also what happens when no
                // handler is attached, hides the component. rfs is null when the section has no
                // RepositoryFile.
                ctrl.Visible = false; // object not authorized
            }
        }

        /// <summary>
        /// Builds a gauge with no wizard, so it starts visible, and copies each stored setting that
        /// is present onto its UI component. GetGaugeValues is called last, once all three value
        /// keys have been set. Gauges are loaded after the Data sections, so the sequel objects
        /// they refer to already exist in the component list.
        /// </summary>
        private void LoadGauge(Dictionary<string, string> dict)
        {
            Gauge ctrl;

            ctrl = AddGaugeComponent(false);
            ctrl.Border = false; // due to control add

            // set location
            if (dict.TryGetValue("Location", out string val))
            {
                string[] points = val.Split(',');
                ctrl.X = Convert.ToInt32(Int32.Parse(points[0]) * _twipsPerPixelX);
                ctrl.Y = Convert.ToInt32(Int32.Parse(points[1]) * _twipsPerPixelY);
                ctrl.Width = Convert.ToInt32(Int32.Parse(points[2]) * _twipsPerPixelX);
                ctrl.Height = Convert.ToInt32(Int32.Parse(points[3]) * _twipsPerPixelY);
            }

            // bring to front
            if (dict.TryGetValue("Order", out val))
            {
                SetZorder(val, ctrl.UiComponent);
            }

            if (dict.TryGetValue("LoadOrder", out val))
            {
                ctrl.LoadOrder = Int32.Parse(val);
            }



            // gauge type
            if (dict.TryGetValue("GaugeType", out val))
            {
                ctrl._UiComponent.GaugeTypeString = val;
            }

            // gauge style
            if (dict.TryGetValue("GaugeStyle", out val))
            {
                ctrl._UiComponent.GaugeStyleString = val;
            }

            // background color
            if (dict.TryGetValue("BackgroundColor", out val))
            {
                // BackgroundColor and ValueColor are kept as plain integers for the gauge, written
                // and read with ToString and Parse, not as OLE colours.
                ctrl._UiComponent.BackgroundColor = Int32.Parse(val);
            }

            // main gauge value
            if (dict.TryGetValue("MainValueKey", out val))
            {
                ctrl._UiComponent.MainValueKey = val;
            }

            // min gauge value
            if (dict.TryGetValue("MinValueKey", out val))
            {
                ctrl._UiComponent.MinValueKey = val;
            }

            // max gauge value
            if (dict.TryGetValue("MaxValueKey", out val))
            {
                ctrl._UiComponent.MaxValueKey = val;
            }

            // show main value
            if (dict.TryGetValue("ShowValue", out val))
            {
                // Convert.ToBoolean accepts "True" or "False" in any case, which matches the
                // ConvertBoolToTrueFalse text written on save.
                ctrl._UiComponent.ShowMainValueLabel = Convert.ToBoolean(val);
            }

            // main value format
            if (dict.TryGetValue("ValueFormat", out val))
            {
                ctrl._UiComponent.MainValueLabelFormat = val;
            }

            // main value color
            if (dict.TryGetValue("ValueColor", out val))
            {
                ctrl._UiComponent.MainValueLabelColor = Convert.ToInt32(val);
            }

            // main value position x
            if (dict.TryGetValue("ValuePositionX", out val))
            {
                // Positions are parsed with Convert.ToSingle in the current culture, the same
                // culture ToString used when they were saved.
                ctrl._UiComponent.MainValueLabelPositionX = Convert.ToSingle(val);
            }

            // main value position y
            if (dict.TryGetValue("ValuePositionY", out val))
            {
                ctrl._UiComponent.MainValueLabelPositionY = Convert.ToSingle(val);
            }

            // property string
            if (dict.TryGetValue("PropertyString", out val))
            {
                ctrl._UiComponent.PropertyString = val;
            }




            // border
            if (dict.TryGetValue("Border", out val))
            {
                if (string.Compare(val, "true", true) == 0)
                {
                    ctrl.Border = true;
                }
            }

            ctrl.GetGaugeValues();
        }

        /// <summary>
        /// Adds a chart and applies its layout. It then links the chart to the sequel object whose
        /// GalrinorDataNumber equals the number after '_' in the section key: "Graph2_1" links to
        /// data 1, "Graph1" to data 0. The link records the source's system/library/name and form
        /// handle, and the host is asked to load the chart's saved settings from the file into the
        /// chart's window.
        /// </summary>
        private void LoadChart(Dictionary<string, string> dict, string vptfile, string vptkey )
        {

            Chart ctrl;

            ctrl = AddChartComponent(false);
            ctrl.Border = false; // due to control add

            // set location
            if (dict.TryGetValue("Location", out string val))
            {
                string[] points = val.Split(',');
                ctrl.X = Convert.ToInt32(Int32.Parse(points[0]) * _twipsPerPixelX);
                ctrl.Y = Convert.ToInt32(Int32.Parse(points[1]) * _twipsPerPixelY);
                ctrl.Width = Convert.ToInt32(Int32.Parse(points[2]) * _twipsPerPixelX);
                ctrl.Height = Convert.ToInt32(Int32.Parse(points[3]) * _twipsPerPixelY);
            }

            // bring to front
            if (dict.TryGetValue("Order", out val))
            {
                SetZorder(val, ctrl.UiComponent);
            }

            if (dict.TryGetValue("LoadOrder", out val))
            {
                ctrl.LoadOrder = Int32.Parse(val);
            }


            string selection;
            // A missing Selection leaves SelectedData null.
            dict.TryGetValue("Selection", out selection);
            ctrl.SelectedData = selection;

            // get graph data source
            int Idx = 0;
            // split key returns
            // Graph1_0
            // Graph2_2
            // the number after _ is the vptdatacount number
            if(vptkey.Contains("_"))
            {
                Idx = Int32.Parse(vptkey.Split('_')[1]);
            }

            foreach (BaseComponent comp in _dashboardObject.Components)
            {
                if (comp.Type == ComponentType.SequelObject)
                {
                    SequelObjectUi SeqObjUi = (SequelObjectUi)comp;
                    // Only the first sequel object with the matching data number is used. If
                    // reading its form handle throws, the method returns at once and ShowBorder is
                    // not applied.
                    if (SeqObjUi.GalrinorDataNumber == Idx)
                    {
                        try
                        {
                            ctrl.DataSource = SeqObjUi.SequelObjectSystem + "/" + SeqObjUi.SequelObjectLibrary + "/" + SeqObjUi.SequelObjectName;
                            ctrl.DatasourceHandle = SeqObjUi.HostedViewPointForm.Handle.ToInt32();
                            if (SequelObjectLoadChart != null)
                            {
                                SequelObjectLoadChart(SeqObjUi.HostedViewPointForm, vptfile, vptkey, ctrl.UiComponent.Handle.ToInt32());
                            }
                            break;
                        }
                        catch (Exception)
                        {
                            return;
                        }
                    }
                }
            }

            // border
            if (dict.TryGetValue("ShowBorder", out val))
            {
                // Only "Y" turns the border on; the border is off otherwise, since it was cleared
                // when the chart was added.
                if (val == "Y")
                {
                    ctrl.Border = true;
                }
            }
        }

        private void SetZorder(string order, Control control)
        {
            // this sub is called by each control loader and after the control has been instantizated. ordering them is done later

            Int16 orderInt = Convert.ToInt16(order);

            // Order values are front-to-back ranks from GetControlOrder, with larger numbers
            // nearer the front. The new control is placed directly in front of the already loaded
            // control with the largest smaller rank. For example, ranks 2 and 5 are loaded; when
            // rank 4 arrives its partner is rank 2, so 4 takes 2's child index and 2 moves one
            // step back, leaving 4 between 5 and 2.
            KeyValuePair<Int16, Control> partner = new KeyValuePair<Int16, Control>();

            // Order values must be unique within a load: Dictionary.Add throws for a repeated key,
            // and that throw is not caught here.
            _ControlLoadZorderDict.Add(orderInt, control);
            try
            {
                foreach (KeyValuePair<Int16, Control> pair in _ControlLoadZorderDict)
                {
                    if (pair.Key < orderInt)
                    {
                        // look for the highest key that is less than orderInt
                        if (partner.Value == null)
                        {
                            // it hasn't been assigned yet
                            partner = pair;
                        }
                        else if (pair.Key > partner.Key)
                        {
                            partner = pair;
                        }
                    }
                }

                if (partner.Value == null)
                {
                    // this is the first control being put into effect, no need to z-order now
                    return;
                }
                else
                {
                    // found a partner
                    // get the current zorder of the partner
                    int partnerZorder = _frmDesign.PnlWorkSurface.Controls.GetChildIndex(partner.Value);
                    // move the current control above it (this will increment the other controls' zorder)
                    _frmDesign.PnlWorkSurface.Controls.SetChildIndex(control, partnerZorder);
                }
            }
            catch(Exception)
            {
            }

        }

        #endregion

        #region SaveDashboard

        /// <summary>
        /// Builds the section dictionary that SaveDashboard writes and DashboardChanged compares.
        /// Building it also changes the dashboard: hidden gauges and charts are deleted, and each
        /// sequel object's GalrinorDataNumber is reset to its new Data index. Section names follow
        /// list order, so the same components in a different order produce different keys.
        /// </summary>
        public Dictionary<string, Dictionary<string, string>> GetDashboardDefinition()
        {

            Dictionary<string, Dictionary<string, string>> dict = new Dictionary<string, Dictionary<string, string>>();

            // dashboard properties
            dict.Add("Dashboard", GetDashboardProperties());

            int CtrlCount = 0;
            int DataSrcCount = -1; // zero will be the first value (Data)
            int GaugeCount = 0;

            // first we process background images
            if (_dashboardObject.BackgroundImageFileName != "")
            {
                // The background image takes Control_1 when present, so ordinary controls then
                // start at Control_2.
                CtrlCount++;
                dict.Add("Control_" + CtrlCount.ToString(), GetDashboardBackgroundImageProperties());
            }
            // next we purge the not visible gauges and charts so they don't get saved
            for (int i = DashboardObject.Components.Count; i > 0; i--)
            {
                // Walking backwards keeps indices valid while invisible gauges and charts are
                // deleted from the list being walked.
                if (DashboardObject.Components[i - 1].Type == ComponentType.Gauge ||
                    DashboardObject.Components[i - 1].Type == ComponentType.Chart)
                {
                    if (!DashboardObject.Components[i - 1].UiComponent.Visible)
                    {
                        DeleteComponent(DashboardObject.Components[i - 1]);
                    }
                }
            }

            // controls and sequel objects
            foreach (BaseComponent comp in _dashboardObject.Components)
            {
                switch (comp.Type)
                {
                    case ComponentType.Text:
                        CtrlCount++;
                        dict.Add("Control_" + CtrlCount.ToString(), GetTextLabelProperties((TextLabel)comp));
                        break;
                    case ComponentType.ActionButton:
                        CtrlCount++;
                        dict.Add("Control_" + CtrlCount.ToString(), GetActionButtonProperties((ActionButton)comp));
                        break;
                    case ComponentType.Graphic:
                        CtrlCount++;
                        dict.Add("Control_" + CtrlCount.ToString(), GetGraphicPictureBoxProperties((GraphicPictureBox)comp));
                        break;
                    case ComponentType.WebPage:
                        // Web pages share the Data numbering with sequel objects. For the list
                        // [sequel object, web page, sequel object] the keys are Data, Data1 and
                        // Data2, and the two sequel objects get data numbers 0 and 2.
                        DataSrcCount++;
                        string ktmp = "Data";
                        if (DataSrcCount > 0)
                        {
                            ktmp += DataSrcCount.ToString();
                        }
                        dict.Add(ktmp, GetWebPageProperties((WebPage)comp));
                        break;
                    case ComponentType.SequelObject:
                        DataSrcCount++;

                        // sequel objects require their own data and variable loop because we need to check to see if the sequel object was already in the lut
                        string keyVal = "Data";
                        if (DataSrcCount > 0)
                        {
                            keyVal += DataSrcCount.ToString();
                        }
                        dict.Add(keyVal, GetSequelObjectProperties((SequelObjectUi)comp));

                        // Variables are written only for an object that saves variable values, and
                        // their key uses the same number as its Data section.
                        Dictionary<string, string> varDict = GetSequelObjectVariables((SequelObjectUi)comp);
                        if (varDict != null)
                        {
                            string keyValVar = "Variables";
                            if (DataSrcCount > 0)
                            {
                                keyValVar += DataSrcCount.ToString();
                            }
                            dict.Add(keyValVar, varDict);
                        }


                        // keep track of galrinor object indicies in dashboard for getting chart data
                        ((SequelObjectUi)comp).GalrinorDataNumber = DataSrcCount;
                        break;
                    case ComponentType.Gauge:
                        GaugeCount++;
                        dict.Add("Gauge" + GaugeCount.ToString(), GetGaugeProperties((Gauge)comp));
                        break;
                    case ComponentType.Chart:
                        // Charts are skipped here and written by AddChartsToDashDef once every
                        // data number is final.
                        break;
                    default:
                        break;
                }
            }

            // charts are put at the end os charts can be mapped to sequel objects
            // because the vptobject datacount is maintainted while looping
            AddChartsToDashDef(ref dict);

            return dict;

        }

        /// <summary>
        /// For each chart, finds the sequel object whose hosted form handle equals the chart's
        /// DatasourceHandle. The chart is added under the first free name Graph1, Graph2 and so on,
        /// with "_n" appended when that object's data number n is above 0. Two charts on data 0 and
        /// one on data 2 give Graph1, Graph2 and Graph1_2. A chart with no matching data source is
        /// not written.
        /// </summary>
        private void AddChartsToDashDef(ref Dictionary<string, Dictionary<string, string>> origDef)
        {

            foreach (BaseComponent comp in _dashboardObject.Components)
            {
                if (comp.Type == ComponentType.Chart)
                {
                    Chart chart = (Chart)comp;
                    SequelObjectUi DataSrc = null;
                    foreach (BaseComponent comp2 in _dashboardObject.Components)
                    {
                        if (comp2.Type == ComponentType.SequelObject)
                        {
                            DataSrc = (SequelObjectUi)comp2;
                            if (DataSrc.HostedViewPointForm.Handle.ToInt32() == chart.DatasourceHandle)
                            {
                                string Suffix = "";
                                // Graph section names increment as Graph1 Graph_1_1 Graph_1_2 Graph_2_1 Graph_2_2 Graph_2_3
                                if (DataSrc.GalrinorDataNumber > 0)
                                {
                                    Suffix = "_" + DataSrc.GalrinorDataNumber.ToString();
                                }
                                string KeyKey;
                                // At most 98 names are tried for each suffix, from Graph1 to
                                // Graph98; if all are taken, the chart is not added.
                                for (int i = 1; i < 99; i++)
                                {
                                    KeyKey = "Graph" + i.ToString() + Suffix;
                                    if (!origDef.ContainsKey(KeyKey))
                                    {
                                        origDef.Add(KeyKey, GetChartProperties((Chart)comp));
                                        break;
                                    }

                                }
                                break;
                            }
                        }
                    }
                }
            }

        }


        /// <summary>
        /// Writes the title, the OLE back colour, Logging and SnapToGrid as Y/N, the grid spacing
        /// and the form's location. Because the form's position is included, moving the window is
        /// enough for DashboardChanged to report a change.
        /// </summary>
        private Dictionary<string, string> GetDashboardProperties()
        {

            Dictionary<string, string> dict = new Dictionary<string, string>();

            dict.Add("Caption", _dashboardObject.DashboardTitle);
            dict.Add("BackColor", ColorTranslator.ToOle( _dashboardObject.BackColor).ToString());

            string val = "N";
            if (_dashboardObject.Logging)
            {
                val = "Y";
            }
            dict.Add("Logging", val);

            // A maximized form writes the "0,0,0,0" marker, which SetDashboardProperties turns
            // back into a maximized window.
            if (_frmDesign.WindowState == FormWindowState.Maximized)
            {
                dict.Add("Location", "0,0,0,0"); // we won't track the location if the dashboard is maximized
            }
            else
            {
                // Each of the four values is divided by _twipsPerPixelX and rounded by
                // Convert.ToInt32.
                val = System.Convert.ToInt32(_frmDesign.Left / _twipsPerPixelX).ToString() + ",";
                val += System.Convert.ToInt32(_frmDesign.Top / _twipsPerPixelX).ToString() + ",";
                val += System.Convert.ToInt32(_frmDesign.Width / _twipsPerPixelX).ToString() + ",";
                val += System.Convert.ToInt32(_frmDesign.Height / _twipsPerPixelX).ToString();
                dict.Add("Location", val);
            }

            val = "N";
            if (_dashboardObject.SnapToGrid)
            {
                val = "Y";
            }
            dict.Add("SnapToGrid", val);
            dict.Add("GridSpacing", _dashboardObject.GridSpacing.ToString());


            return dict;
        }

        /// <summary>
        /// The background image is saved as a Picture control covering the whole work surface, at
        /// Order 0 and LoadOrder 0. Background "Yes" makes LoadGraphicPictureBox restore only the
        /// file name.
        /// </summary>
        private Dictionary<string, string> GetDashboardBackgroundImageProperties()
        {
            Dictionary<string, string> dict = new Dictionary<string, string>();

            dict.Add("Type", "Picture");
            dict.Add("Picture", _dashboardObject.BackgroundImageFileName);

            string val = "0,0,";
            val += System.Convert.ToInt32(_frmDesign.PnlWorkSurface.Width / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(_frmDesign.PnlWorkSurface.Height / _twipsPerPixelX).ToString();

            dict.Add("Location", val);
            dict.Add("Order", "0"); // background image goes on the bottom
            dict.Add("LoadOrder", "0"); // the background image is loaded first
            dict.Add("Background", "Yes"); // designator for loader

            return dict;
        }

        /// <summary>
        /// View is written as system/library/name, and RepositoryFile only when one is set. Sort is
        /// read back from the hosted form through the property event. If that call throws, the
        /// stored Sorting is written instead, and an empty sort from the host writes no Sort key.
        /// </summary>
        private Dictionary<string, string> GetSequelObjectProperties(SequelObjectUi obj)
        {
            Dictionary<string, string> dict = new Dictionary<string, string>();

            dict.Add("View", string.Format("{0}/{1}/{2}", obj.SequelObjectSystem, obj.SequelObjectLibrary, obj.SequelObjectName));

            // sequel repository file
            if (obj.SequelRepositoryFile != "")
            {
                dict.Add("RepositoryFile", obj.SequelRepositoryFile);
            }

            string val = System.Convert.ToInt32(obj.X / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(obj.Y / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(obj.Width / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(obj.Height / _twipsPerPixelX).ToString();

            dict.Add("Location", val);
            dict.Add("Order", GetControlOrder(obj.UiComponent).ToString());

            dict.Add("ShowToolbar", ConvertBoolToYN(obj.ShowMenu));
            dict.Add("ShowBorder", ConvertBoolToYN(obj.Border));
            dict.Add("Hidden", ConvertBoolToYN(!obj.Visible));
            dict.Add("RefreshRate", obj.RefreshRate.ToString());
            string sort = "";

            try
            {
                if (SequelObjectGetPropertyEvent != null)
                {
                    SequelObjectGetPropertyEvent(obj.HostedViewPointForm, "Sorting", ref sort);
                }
                if (sort.Length > 0)
                {
                    dict.Add("Sort", sort);
                }
            }
            catch (Exception)
            {
                dict.Add("Sort", obj.Sorting);
            }

            return dict;
        }


        /// <summary>
        /// Returns null when the object does not save variable values, which GetDashboardDefinition
        /// takes to mean no Variables section. With no handler attached the new empty dictionary is
        /// returned, giving an empty Variables section.
        /// </summary>
        private Dictionary<string, string> GetSequelObjectVariables(SequelObjectUi obj)
        {
            //  this is called only if the "Save Variable Values" prop is set to true on the sequel object
            if (obj.SaveVariableValues == false)
            {
                return null;
            }

            Dictionary<string, string> dict = new Dictionary<string, string>();
            if (SequelObjectGetVariableDefEvent != null)
            {
                SequelObjectGetVariableDefEvent(obj.HostedViewPointForm, out dict);
            }

            return dict;
        }


        /// <summary>
        /// Font flags are written as bool text, which SetFontProperties needs to be exactly "True"
        /// on load. Border is written as True/False, which LoadTextLabel compares ignoring case.
        /// </summary>
        private Dictionary<string, string> GetTextLabelProperties(TextLabel txt)
        {
            Dictionary<string, string> dict = new Dictionary<string, string>();

            dict.Add("Type", "Text");
            dict.Add("Text", txt.Text);

            string val = System.Convert.ToInt32(txt.X / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(txt.Y / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(txt.Width / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(txt.Height / _twipsPerPixelX).ToString();
            dict.Add("Location", val);

            dict.Add("Order", GetControlOrder(txt.UiComponent).ToString());
            dict.Add("LoadOrder", txt.LoadOrder.ToString());
            dict.Add("BackColor", System.Drawing.ColorTranslator.ToOle(txt.BackgroundColor).ToString());
            dict.Add("Color", System.Drawing.ColorTranslator.ToOle(txt.TextColor).ToString());

            dict.Add("FontName", txt.Font.Name);
            dict.Add("FontBold", txt.Font.Bold.ToString());
            dict.Add("FontItalic", txt.Font.Italic.ToString());
            dict.Add("FontUnderline", txt.Font.Underline.ToString());
            dict.Add("FontStrikeout", txt.Font.Strikeout.ToString());
            dict.Add("FontSize", txt.Font.Size.ToString());
            dict.Add("Border", ConvertBoolToTrueFalse(txt.Border));


            return dict;
        }


        /// <summary>
        /// Autorun and Hidden are written as Yes/No, the only text LoadActionButton acts on.
        /// </summary>
        private Dictionary<string, string> GetActionButtonProperties(ActionButton btn)
        {
            Dictionary<string, string> dict = new Dictionary<string, string>();

            dict.Add("Type", "Button");
            dict.Add("Text", btn.Text);

            string val = System.Convert.ToInt32(btn.X / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(btn.Y / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(btn.Width / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(btn.Height / _twipsPerPixelX).ToString();
            dict.Add("Location", val);

            dict.Add("Order", GetControlOrder(btn.UiComponent).ToString());
            dict.Add("LoadOrder", btn.LoadOrder.ToString());
            dict.Add("BackColor", System.Drawing.ColorTranslator.ToOle(btn.BackColor).ToString());
            dict.Add("Color", System.Drawing.ColorTranslator.ToOle(btn.ForeColor).ToString());

            dict.Add("FontName", btn.Font.Name);
            dict.Add("FontBold", btn.Font.Bold.ToString());
            dict.Add("FontItalic", btn.Font.Italic.ToString());
            dict.Add("FontUnderline", btn.Font.Underline.ToString());
            dict.Add("FontStrikeout", btn.Font.Strikeout.ToString());
            dict.Add("FontSize", btn.Font.Size.ToString());

            dict.Add("Action", btn.Action);
            dict.Add("Autorun", ConvertBoolToYesNo(btn.Autorun));
            dict.Add("Hidden", ConvertBoolToYesNo(!btn.Visible));

            return dict;
        }

        /// <summary>
        /// Only type, file, location and order are saved for a picture; the size comes back through
        /// Location.
        /// </summary>
        private Dictionary<string, string> GetGraphicPictureBoxProperties(GraphicPictureBox pic)
        {
            Dictionary<string, string> dict = new Dictionary<string, string>();

            dict.Add("Type", "Picture");
            dict.Add("Picture", pic.FileName);

            string val = System.Convert.ToInt32(pic.X / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(pic.Y / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(pic.Width / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(pic.Height / _twipsPerPixelX).ToString();
            dict.Add("Location", val);

            dict.Add("Order", GetControlOrder(pic.UiComponent).ToString());
            dict.Add("LoadOrder", pic.LoadOrder.ToString());

            return dict;
        }

        /// <summary>
        /// Has no Type key because it is written as a Data section; LoadSequelObject recognises it
        /// by its URL when View is absent.
        /// </summary>
        private Dictionary<string, string> GetWebPageProperties(WebPage ctrl)
        {
            Dictionary<string, string> dict = new Dictionary<string, string>();

            dict.Add("URL", ctrl.URL);

            string val = System.Convert.ToInt32(ctrl.X / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(ctrl.Y / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(ctrl.Width / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(ctrl.Height / _twipsPerPixelX).ToString();
            dict.Add("Location", val);

            dict.Add("Order", GetControlOrder(ctrl.UiComponent).ToString());
            dict.Add("LoadOrder", ctrl.LoadOrder.ToString());

            return dict;
        }


        /// <summary>
        /// Writes the gauge's layout, look, the three value keys and the label settings. Each key
        /// written here except BackgroundImage is read back by LoadGauge.
        /// </summary>
        private Dictionary<string, string> GetGaugeProperties(Gauge gauge)
        {
            Dictionary<string, string> dict = new Dictionary<string, string>();

            dict.Add("Type", "Gauge");

            string val = System.Convert.ToInt32(gauge.X / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(gauge.Y / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(gauge.Width / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(gauge.Height / _twipsPerPixelX).ToString();
            dict.Add("Location", val);

            dict.Add("Order", GetControlOrder(gauge.UiComponent).ToString());
            dict.Add("LoadOrder", gauge.LoadOrder.ToString());

            // gauge type
            dict.Add("GaugeType", gauge._UiComponent.GaugeTypeString);

            // gauge style
            dict.Add("GaugeStyle", gauge._UiComponent.GaugeStyleString);

            // border
            dict.Add("Border", ConvertBoolToTrueFalse( gauge.Border) );

            // background image
            dict.Add("BackgroundImage", gauge._UiComponent.CustomInsideFileName);

            // back color
            dict.Add("BackgroundColor", gauge._UiComponent.BackgroundColor.ToString());

            // main value
            dict.Add("MainValueKey", gauge._UiComponent.MainValueKey);

            // min value
            dict.Add("MinValueKey", gauge._UiComponent.MinValueKey);

            // max value
            dict.Add("MaxValueKey", gauge._UiComponent.MaxValueKey);

            // show value
            dict.Add("ShowValue", ConvertBoolToTrueFalse( gauge._UiComponent.ShowMainValueLabel) );

            // format
            dict.Add("ValueFormat", gauge._UiComponent.MainValueLabelFormat);

            // color
            dict.Add("ValueColor", gauge._UiComponent.MainValueLabelColor.ToString());

            // pos x
            dict.Add("ValuePositionX", gauge._UiComponent.MainValueLabelPositionX.ToString());

            // pos y
            dict.Add("ValuePositionY", gauge._UiComponent.MainValueLabelPositionY.ToString());

            // SaveConfiguration runs just before PropertyString is read, so the string reflects
            // the gauge's current configuration.
            gauge._UiComponent.SaveConfiguration();

            dict.Add("PropertyString", gauge._UiComponent.PropertyString);
 

            return dict;
        }

        
        /// <summary>
        /// Writes the chart's layout and Selection, then merges in the keys from
        /// ChartGetPropertiesEvent.
        /// </summary>
        private Dictionary<string, string> GetChartProperties(Chart chart)
        {
            Dictionary<string, string> dict = new Dictionary<string, string>();

            dict.Add("Type", "Chart");
            dict.Add("Selection", chart.SelectedData);


            string val = System.Convert.ToInt32(chart.X / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(chart.Y / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(chart.Width / _twipsPerPixelX).ToString() + ",";
            val += System.Convert.ToInt32(chart.Height / _twipsPerPixelX).ToString();
            dict.Add("Location", val);

            dict.Add("Order", GetControlOrder(chart.UiComponent).ToString());
            dict.Add("LoadOrder", chart.LoadOrder.ToString());


            // border
            dict.Add("ShowBorder", ConvertBoolToYN(chart.Border));


            // add chart specific kvp's from chartwizard
            if(ChartGetPropertiesEvent != null)
            {
                Dictionary<string, string> outDict;
                ChartGetPropertiesEvent(chart.HostedViewPointForm, out outDict);
                // The merge uses Add, so the handler must not return Type, Selection, Location,
                // Order, LoadOrder or ShowBorder, or Add throws.
                outDict.ToList().ForEach(x => dict.Add(x.Key, x.Value));
            }

            return dict;
        }

        /// <summary>
        /// Writes the current definition to pcFileComplete through ReadWriteUtility and returns its
        /// result. A temporary save leaves the PC name and the saved snapshot untouched, so staging
        /// a copy for the host, the repository or a preview does not mark the dashboard as saved.
        /// Building the definition has already deleted hidden gauges and charts, even if the write
        /// fails.
        /// </summary>
        public bool SaveDashboard(string pcFileComplete, bool temporary = false)
        {

            // called from within this code and also from the Dashboard COM component

            Dictionary<string, Dictionary<string, string>> dict = GetDashboardDefinition();

            if( ReadWriteUtility.SaveDashboard(dict, pcFileComplete))
            {
                if (!temporary)
                {
                    DashboardObject.PcFileName = Path.GetFileName(pcFileComplete);
                    DashboardObject.PcFilePath = Path.GetDirectoryName(pcFileComplete);
                    _SavedDashboardDefinition = dict;
                }
                return true;
            }
            else
            {
                return false;
            }

        }

        /// <summary>
        /// With no known file name the dialog is forced and suggests dashboard.galrinor. Without a
        /// prompt, the stored folder and name are combined; Path.Combine with an empty folder gives
        /// just the name. After a successful save the host identity is cleared, so the dashboard is
        /// from then on treated as a PC file.
        /// </summary>
        public bool SaveDashboardToPc(bool PromptForPcFile)
        {
            // the pc file name and path reside in the DashboardObject for this dashboard
            string fileName = DashboardObject.PcFileName;
            string pcFileComplete = Path.Combine(DashboardObject.PcFilePath, fileName);

            if (fileName == "")
            {
                fileName = "dashboard.galrinor";
                PromptForPcFile = true;
            }

            // always invoke the prompting dialog if there is no name specified
            if (PromptForPcFile)
            {
                // The dialog starts in the stored folder when one is known and asks before
                // overwriting. Cancel returns false with nothing saved.
                using (SaveFileDialog dlg = new SaveFileDialog())
                {
                    dlg.Filter = "galrinor files (*.galrinor)|*.galrinor"; // this sets the extension as well
                    dlg.Title = @"Save Dashboard";
                    if (DashboardObject.PcFilePath != "")
                    {
                        dlg.InitialDirectory = DashboardObject.PcFilePath;
                    }
                    dlg.AddExtension = true;
                    dlg.DefaultExt = "galrinor";
                    dlg.FileName = fileName;
                    dlg.OverwritePrompt = true;
                    dlg.ValidateNames = true;

                    if (dlg.ShowDialog() == DialogResult.OK)
                    {
                        pcFileComplete = dlg.FileName;
                    }
                    else
                    {
                        return false;
                    } 
                }

            }

            if (SaveDashboard(pcFileComplete))
            {
                DashboardObject.SequelObjectLibrary = "";
                DashboardObject.SequelObjectName = "";
                DashboardObject.SequelObjectDescription = "";
                return true;
            }
            
            return false;

        }

        /// <summary>
        /// Stages the dashboard in a uniquely named temp file, then hands it to the host with the
        /// current library, name and description by reference, so the host can change them or
        /// prompt. Only a true SaveResult updates the identity, clears the PC name and retakes the
        /// snapshot. A missing handler returns false.
        /// </summary>
        public bool SaveDashboardToHost(bool PromptForUserspace)
        {
            // the active system will be set for Dashboard as DASH
            // save the dashboard to the temp dir
            string tempFile = System.IO.Path.GetTempPath() + System.Guid.NewGuid().ToString() + ".galrinor";

            bool Success = false;

            if (SaveDashboard(tempFile,true))
            {
                string objLib = DashboardObject.SequelObjectLibrary;
                string objName = DashboardObject.SequelObjectName;
                string objDescription = DashboardObject.SequelObjectDescription;
                bool SaveResult = false; // set by reference, return value of SaveToHostEvent

                if (SaveDashboardToHostEvent != null)
                {
                    SaveDashboardToHostEvent(tempFile, ref objLib, ref objName, ref objDescription, PromptForUserspace, ref SaveResult);

                    if (SaveResult)
                    {
                        DashboardObject.SequelObjectLibrary = objLib;
                        DashboardObject.SequelObjectName = objName;
                        DashboardObject.SequelObjectDescription = objDescription;
                        DashboardObject.PcFileName = ""; // default to host save, clear away save as to pc
                        DashboardObject.PcFilePath = "";
                        // File.Delete does not throw for a missing file, so the second delete
                        // below is harmless after this one succeeds.
                        System.IO.File.Delete(tempFile);
                        _SavedDashboardDefinition = GetDashboardDefinition();
                        Success = true;
                    }
                }
            }


            // attempt to delete the temp file
            try { System.IO.File.Delete(tempFile); }
            catch (Exception) { }

            return Success; // general fail

        }


        /// <summary>
        /// Follows the same flow as SaveDashboardToHost, with the repository name, path and file
        /// also passed by reference. On success the PC name is not cleared here.
        /// </summary>
        public bool SaveDashboardToRepository(bool PromptForRepositoryFile)
        {
            // the active system will be set for Dashboard as DASH
            // save the dashboard to the temp dir
            string tempFile = System.IO.Path.GetTempPath() + System.Guid.NewGuid().ToString() + ".galrinor";
            bool Success = false;

            if (SaveDashboard(tempFile, true))
            {
                string objLib = DashboardObject.SequelObjectLibrary;
                string objName = DashboardObject.SequelObjectName;
                string objDescription = DashboardObject.SequelObjectDescription;
                string repName = DashboardObject.RepositoryName;
                string repFilePath = DashboardObject.RepositoryFilePath;
                string repFileName = DashboardObject.RepositoryFileName;
                bool SaveResult = false; // set by reference, return value of SaveToHostEvent

                if (SaveDashboardToRepositoryEvent != null)
                {
                    SaveDashboardToRepositoryEvent(tempFile, ref objLib, ref objName, ref repName, ref repFilePath, ref repFileName, ref objDescription, PromptForRepositoryFile, ref SaveResult);
                    if (SaveResult)
                    {
                        DashboardObject.SequelObjectLibrary = objLib;
                        DashboardObject.SequelObjectName = objName;
                        DashboardObject.SequelObjectDescription = objDescription;
                        DashboardObject.RepositoryName = repName;
                        DashboardObject.RepositoryFilePath = repFilePath;
                        DashboardObject.RepositoryFileName = repFileName;
                        _SavedDashboardDefinition = GetDashboardDefinition();
                        Success = true;
                    }
                }
            }


            // attempt to delete the temp file
            try { System.IO.File.Delete(tempFile); }
            catch (Exception) { }


            return Success; // general fail
        }
        #endregion

        #region helpers

        /// <summary>
        /// This function is used to determine if the dashboard has been changed since last being saved.
        /// If the dashboard is new, it will always return TRUE.
        /// </summary>
        /// <returns>Returns true for changes</returns>
        public bool DashboardChanged()
        {
            // compare saves to currently configed

            Dictionary<string, Dictionary<string, string>> Orig = _SavedDashboardDefinition;
            // Building New also deletes hidden gauges and charts and renumbers data sources, as
            // any call to GetDashboardDefinition does.
            Dictionary<string, Dictionary<string, string>> New = GetDashboardDefinition();


            // special condition
            if (Orig.Count == 1 && New.Count == 1)
            {
                // this means there is "Dasboard only" defined and therefore this is the
                // default new condition (this should never happend though because the save and close icons are not enabled if this case exists)
                return false;
            }


            // if the dictionaries have different amounts of controls configured,
            // then they are different
            if (Orig.Count != New.Count)
            {
                // With equal section counts the comparison goes section by section. A section
                // missing from New, a key missing from the new section, or a different value each
                // count as a change.
                return true;
            }

            // if we have the same amount of controls, do the comparison
            // work foreach top level object
            foreach (string keyOrig in Orig.Keys)
            {
                Dictionary<string, string> dictValOrig;
                Orig.TryGetValue(keyOrig, out dictValOrig);

                Dictionary<string, string> dictValNew;
                New.TryGetValue(keyOrig, out dictValNew);

                // if the new doesn't even have this key, its dirty
                if (dictValNew == null)
                {
                    return true;
                }

                // check the values (that is the config for a specific control)
                // work foreach value for control key
                foreach (KeyValuePair<string, string> pair in dictValOrig)
                {
                    // see if the key of the original matches any of the new dict keys
                    if (dictValNew.ContainsKey(pair.Key))
                    {
                        // this case is true, check the vals
                        if (pair.Value != dictValNew[pair.Key])
                        {
                            return true;
                        }

                    }
                    else
                    {
                        return true;
                    }

                }

            }

            return false; // default pass
        }

        /// <summary>
        /// Three bool spellings exist because each section type is read back with its own text:
        /// Y/N, Yes/No or True/False.
        /// </summary>
        private string ConvertBoolToYN(bool val)
        {
            if (val == true)
                return "Y";
            else
                return "N";
        }

        private string ConvertBoolToYesNo(bool val)
        {
            if (val == true)
                return "Yes";
            else
                return "No";
        }

        private string ConvertBoolToTrueFalse(bool val)
        {
            if (val == true)
                return "True";
            else
                return "False";
        }

        #endregion

        #region Adding Controls

        /// <summary>
        /// Each Add method follows the same order. It sets the type and the next per-type name,
        /// appends to the model's list, refreshes the component combo, puts the UI control on the
        /// work surface, then sets position and size. Outside design mode the button's clicks go to
        /// the form's actionButton_Click.
        /// </summary>
        internal ActionButton AddActionButtonComponent(int X = 0, int Y = 0, int Height = 20, int Width = 120)
        {
            ActionButton comp = new ActionButton();
            comp.Type = ComponentType.ActionButton;
            ComponentCount.ActionButton++;
            comp.Name = "ActionButton_" + ComponentCount.ActionButton.ToString();
            comp.Controller = this;

            DashboardObject.Components.Add(comp);

            // load tree and ui components           
            _frmDesign.UpdatePropertyComponentsCombo();
            // finally load the UI
            _frmDesign.PnlWorkSurface.Controls.Add(comp.UiComponent);


            comp.X = X;
            comp.Y = Y;
            comp.Height = Height;
            comp.Width = Width;

            comp.UiComponent.Show();

            if (!DesignMode)
            {
                comp.UiComponent.Click += _frmDesign.actionButton_Click;
            }

            return comp;
        }

        /// <summary>
        /// Set up like a button, but with no controller assigned and no click handler.
        /// </summary>
        internal TextLabel AddTextLabelComponent(int X = 0, int Y = 0, int Height = 20, int Width = 120)
        {
            TextLabel comp = new TextLabel();
            comp.Type = ComponentType.Text;
            ComponentCount.TextLabel++;
            comp.Name = "Text_" + ComponentCount.TextLabel.ToString();

            DashboardObject.Components.Add(comp);

            // load tree and ui components           
            _frmDesign.UpdatePropertyComponentsCombo();
            // finally load the UI
            _frmDesign.PnlWorkSurface.Controls.Add(comp.UiComponent);


            comp.X = X;
            comp.Y = Y;
            comp.Height = Height;
            comp.Width = Width;

            comp.UiComponent.Show();

            return comp;
        }

        /// <summary>
        /// Defaults to 360 by 360. The URL is set after the control is on the work surface and has
        /// its size.
        /// </summary>
        internal WebPage AddWebPageComponent(string url = "", int X = 0, int Y = 0, int Height = 360, int Width = 360)
        {
            WebPage comp = new WebPage();
            comp.Type = ComponentType.WebPage;
            ComponentCount.WebPage++;
            comp.Name = "WebPage_" + ComponentCount.WebPage.ToString();

            DashboardObject.Components.Add(comp);

            // load tree and ui components           
            _frmDesign.UpdatePropertyComponentsCombo();
            // finally load the UI
            _frmDesign.PnlWorkSurface.Controls.Add(comp.UiComponent);

            comp.X = X;
            comp.Y = Y;
            comp.Height = Height;
            comp.Width = Width;

            comp.URL = url;

            comp.UiComponent.Show();

            if (DesignMode)
            {
                comp.UiComponent.Enabled = false; // this keeps clicks from happening in the web browser
            }


            return comp;
        }


        /// <summary>
        /// The file name is given both to the constructor and to FileName.
        /// </summary>
        internal GraphicPictureBox AddGraphicPictureBoxComponent(string FileName, int X = 0, int Y = 0, int Height = 20, int Width = 120)
        {
            GraphicPictureBox comp = new GraphicPictureBox(this, FileName);
            comp.Type = ComponentType.Graphic;
            ComponentCount.Graphic++;
            comp.Name = "Graphic_" + ComponentCount.Graphic.ToString();

            DashboardObject.Components.Add(comp);

            // load tree and ui components           
            _frmDesign.UpdatePropertyComponentsCombo();
            // finally load the UI
            _frmDesign.PnlWorkSurface.Controls.Add(comp.UiComponent);

            comp.FileName = FileName;
            comp.X = X;
            comp.Y = Y;
            // Height and width are applied only when both are above zero. Otherwise the component
            // keeps the size it was created with, which is what a load with no Location gets.
            if (Height > 0 && Width > 0)
            {
                comp.Height = Height;
                comp.Width = Width;
            }

            comp.UiComponent.Show();

            return comp;
        }

        /// <summary>
        /// Defaults to 0 by 0, and UiComponent.Show is not called here. EmbedDisplayedSequelObject
        /// treats a panel of at most 1 by 1 as new and sizes it to the hosted window, plus 24
        /// pixels of height.
        /// </summary>
        internal SequelObjectUi AddSequelObjectComponent(string objSystem, string objLibrary, string objName, int X = 0, int Y = 0, int Height = 0, int Width = 0)
        {
            SequelObjectUi comp = new SequelObjectUi();
            comp.Type = ComponentType.SequelObject;
            ComponentCount.SequelObject++;
            comp.Name = "SequelObject_" + ComponentCount.SequelObject.ToString();
            comp.Controller = this;

            DashboardObject.Components.Add(comp);

            // load tree and ui components           
            _frmDesign.UpdatePropertyComponentsCombo();
            // finally load the UI
            _frmDesign.PnlWorkSurface.Controls.Add(comp.UiComponent);

            comp.X = X;
            comp.Y = Y;
            comp.Height = Height;
            comp.Width = Width;

            comp.SequelObjectSystem = objSystem;
            comp.SequelObjectLibrary = objLibrary;
            comp.SequelObjectName = objName;

            return comp;
        }

        /// <summary>
        /// LoadGauge passes false, so loaded gauges start visible. A gauge that is still hidden
        /// when the dashboard is saved is deleted by GetDashboardDefinition.
        /// </summary>
        internal Gauge AddGaugeComponent(bool ShowWizard, int X = 0, int Y = 0, int Height = 120, int Width = 240)
        {
            Gauge comp = new Gauge(this, ShowWizard);
            comp.Type = ComponentType.Gauge;
            ComponentCount.Gauge++;
            comp.Name = "Gauge_" + ComponentCount.Gauge.ToString();


            DashboardObject.Components.Add(comp);

            // load tree and ui components           
            _frmDesign.UpdatePropertyComponentsCombo();
            // finally load the UI
            _frmDesign.PnlWorkSurface.Controls.Add(comp.UiComponent);


            comp.X = X;
            comp.Y = Y;
            comp.Height = Height;
            comp.Width = Width;

            // always hide the gauge control, this can be overwritten by a show from the gaugewizard
            if (ShowWizard)
            {
                comp._UiComponent.Visible = false;
            }
            else
            {
                comp._UiComponent.Visible = true;
            }

            return comp;
        }

        /// <summary>
        /// The chart also receives the design form. Its panel defaults to 400 by 260, so the 0 by 0
        /// sizing in EmbedDisplayedSequelObject applies only when a caller passes zeros.
        /// </summary>
        internal Chart AddChartComponent(bool ShowWizard, int X = 0, int Y = 0, int Height = 260, int Width = 400)
        {
            Chart comp = new Chart(this, _frmDesign, ShowWizard);
            comp.Type = ComponentType.Chart;
            ComponentCount.Chart++;
            comp.Name = "Chart_" + ComponentCount.Chart.ToString();

            DashboardObject.Components.Add(comp);

            // load tree and ui components           
            _frmDesign.UpdatePropertyComponentsCombo();
            // finally load the UI
            _frmDesign.PnlWorkSurface.Controls.Add(comp.UiComponent);

            comp.X = X;
            comp.Y = Y;
            comp.Height = Height;
            comp.Width = Width;


            return comp;
        }

        #endregion


        #region Action Button Handling

        /// <summary>
        /// Two fixed action names, and null or empty text, are answered with a message box here.
        /// Any other text goes to ProcessActionEvent and does nothing without a handler.
        /// LoadDashboard calls this for autorun buttons before any component exists.
        /// </summary>
        internal void ProcessActionButtonCommand(string Action)
        {
            switch (Action)
            {
                case "Reprompt All":
                    {
                        MessageBox.Show("Reprompt All \nNot yet implemented");
                    }
                    break;
                case "Refresh Data":
                    {
                        MessageBox.Show("Refresh Data \nNot yet implemented");
                    }
                    break;
                case null:
                    {
                        MessageBox.Show("No Action specified for button");
                    }
                    break;
                case "":
                    {
                        MessageBox.Show("No Action specified for button");
                    }
                    break;
                default:
                    if (ProcessActionEvent != null)
                    {
                        ProcessActionEvent(Action);
                    }
                    break;
            }
        }

        #endregion

        #region Run Time Modes

        internal void SetMouseMoveMode(frmDesign.EnumMouseMoveMode newMode)
        {
            _frmDesign.mouseMoveMode = newMode;
        }

        internal void RefreshUi()
        {
            _frmDesign.PnlWorkSurface.Invalidate();
        }

        /// <summary>
        /// Gathers the hosted form of every sequel object in list order and hands the whole list to
        /// the host in one call.
        /// </summary>
        internal void RepromptAll()
        {
            // gather all sequel objects
            List<Form> Forms = new List<Form>();
            foreach (BaseComponent comp in _dashboardObject.Components)
            {
                if (comp.Type == ComponentType.SequelObject)
                {
                    SequelObjectUi UIComp = (SequelObjectUi)comp;
                    Forms.Add(UIComp.HostedViewPointForm);
                }
            }

            if (SequelObjectRepromptAll != null)
            {
                SequelObjectRepromptAll(Forms);
            }
        }

        /// <summary>
        /// Collects the forms the same way as RepromptAll and passes them to the refresh event.
        /// </summary>
        internal void RefreshAll()
        {
            // gather all sequel objects
            List<Form> Forms = new List<Form>();
            foreach (BaseComponent comp in _dashboardObject.Components)
            {
                if (comp.Type == ComponentType.SequelObject)
                {
                    SequelObjectUi UIComp = (SequelObjectUi)comp;
                    Forms.Add(UIComp.HostedViewPointForm);
                }
            }

            if (SequelObjectRefreshAll != null)
            {
                SequelObjectRefreshAll(Forms);
            }
        }


        /// <summary>
        /// Stages a temporary copy and sends it through the host save event with fixed name values
        /// and no prompt, so the real identity fields and the snapshot are not touched. The temp
        /// file is deleted whether or not staging succeeded.
        /// </summary>
        internal void PreviewInBrowser()
        {
            // save the dashboard to the temp dir
            string tempFile = System.IO.Path.GetTempPath() + System.Guid.NewGuid().ToString() + ".galrinor";

            if (SaveDashboard(tempFile, true))
            {
                string system = "SEQUEL_TMP";
                string objLib = "WEB";
                string objName = "Preview in Browser";
                bool SaveResult = false; // set by reference, return value of SaveToHostEvent

                if (SaveDashboardToHostEvent != null)
                {
                    SaveDashboardToHostEvent(tempFile, ref system, ref objLib, ref objName, false, ref SaveResult);
                }

                System.IO.File.Delete(tempFile);
            }
            else
            {
                System.IO.File.Delete(tempFile);
            }
        }
        #endregion

        #region functions


        internal void ValidateLoadOrder()
        {
            // walk the components and compact the load order.
            // the load order is obsolete because the zorder is watched
            // the primary reason for a load order is to the themes are not reset either
            // don't when other components are added after a top level component is added.
            int HighestLO = 0;
            // Counting m up from 0 to the highest value and numbering matches in list order closes
            // gaps: load orders 1 and 3 become 1 and 2, and two components both at 1 become 1 and
            // 2.
            int NewLO;

            foreach (BaseComponent comp in _dashboardObject.Components)
            {
                if (comp.LoadOrder > HighestLO)
                {
                    HighestLO = comp.LoadOrder;
                }
            }

            NewLO = 0;

            // renumber the load orders consecutively starting from 1
            for (int m = 0; m <= HighestLO; m++)
            {
                // don't attempt assignments for non entered values inbetwen
                foreach (BaseComponent comp in _dashboardObject.Components)
                {
                    if (comp.LoadOrder == m)
                    {
                        NewLO++;
                        comp.LoadOrder = NewLO;
                    }
                }
            }
        }

        /// <summary>
        /// Splits on '/' and requires exactly three parts. "S/L/N" fills all three refs and returns
        /// true, while "S/L" or "S/L/N/X" returns false and leaves them unchanged.
        /// </summary>
        internal bool ParseSequelObjectFromString(string val, ref string system, ref string library, ref string name)
        {
            string[] strsys = val.Split('/');
            if (strsys.Length != 3)
            {
                return false; // invalid id
            }
            system = strsys[0];
            library = strsys[1];
            name = strsys[2];
            return true;
        }

        /// <summary>
        /// Returns false when no handler is attached; rtnMsg is filled only by a handler.
        /// </summary>
        internal bool ValidateSequelObjectExists(string system, string library, string name, ref string rtnMsg)
        {
            if (SequelObjectExistsEvent != null)
            {
                return SequelObjectExistsEvent(system, library, name, ref rtnMsg);
            }
            return false;
        }


        /// <summary>
        /// Rebuilds the dashboard by saving a temporary copy and loading it again, which runs the
        /// variable prompt and any autorun actions again. LoadDashboard resets the identity, the PC
        /// name and the snapshot, so those values are captured beforehand and put back afterwards.
        /// That leaves the change state as it was before the reload.
        /// </summary>
        internal void ReloadTempDashboard()
        { 
            
            Dictionary<string, Dictionary<string, string>> TempSave = _SavedDashboardDefinition;
            string library = DashboardObject.SequelObjectLibrary;
            string gd = DashboardObject.SequelObjectName;
            string description = DashboardObject.SequelObjectDescription;
            string pcFileName = DashboardObject.PcFileName;
            string pcFilePath = DashboardObject.PcFilePath;

            // get new temp name
            string tempFile = Path.GetTempPath() + Guid.NewGuid().ToString() + ".galrinor";

            // save and clear and reload
            if (SaveDashboard(tempFile, true))
            {
                // The load's result is not checked, so the saved values are restored even when
                // LoadDashboard returned false.
                LoadDashboard(tempFile);
                _SavedDashboardDefinition = TempSave;
                DashboardObject.SequelObjectLibrary = library;
                DashboardObject.SequelObjectName = gd;
                DashboardObject.SequelObjectDescription = description;
                DashboardObject.PcFileName = pcFileName;
                DashboardObject.PcFilePath = pcFilePath;

            }
            else
            {
                // deal with save tmp failure
                File.Delete(tempFile);
            }
        }

        /// <summary>
        /// Forwards a help index to the host; without a handler nothing happens.
        /// </summary>
        internal void ShowHelp(int index)
        {
            if(ShowHelpEvent != null)
            {
                ShowHelpEvent(index);
            }
        }


        /// <summary>
        /// First draws the new chart from its own SelectedData and data source, then asks the host
        /// to copy the old chart's settings onto the new chart's form. The copy is requested
        /// whatever CreateNewChart returned.
        /// </summary>
        internal void CopyChart(Chart chartOld, Chart chartNew)
        {
            // create new chart with code
            CreateNewChart(chartNew, chartNew.UiComponent.Handle.ToInt32());

            if (ChartCopyPropertiesEvent != null)
            {
                ChartCopyPropertiesEvent(chartOld.HostedViewPointForm, chartNew.HostedViewPointForm);
            }
        }

        /// <summary>
        /// Width and height are both divided by _twipsPerPixelX, the same units
        /// GetDashboardProperties writes for the form.
        /// </summary>
        internal System.Drawing.Size GetDashboardSize()
        {
            return new Size(System.Convert.ToInt32(_frmDesign.Width / _twipsPerPixelX) , System.Convert.ToInt32(_frmDesign.Height / _twipsPerPixelX));
        }

        /// <summary>
        /// Turns a child index, where 0 is the front, into a rank where larger is nearer the front.
        /// With 4 controls, index 0 gives 4 and index 3 gives 1. SetZorder relies on this direction
        /// when loading.
        /// </summary>
        internal int GetControlOrder(Control control)
        {
            return _frmDesign.PnlWorkSurface.Controls.Count - _frmDesign.PnlWorkSurface.Controls.GetChildIndex(control);
        }

        /// <summary>
        /// True only when the form's whole rectangle lies inside a single screen's working area. A
        /// form that spans two monitors, or overlaps a taskbar, gives false.
        /// </summary>
        public bool IsOnScreen(Form form)
        {
            Screen[] screens = Screen.AllScreens;
            foreach (Screen screen in screens)
            {
                System.Drawing.Rectangle formRectangle = new System.Drawing.Rectangle(form.Left, form.Top, form.Width, form.Height);

                if (screen.WorkingArea.Contains(formRectangle))
                {
                    return true;
                }
            }
            return false;
        }



        #endregion
    }
}
