/*
 * Holds one dashboard's component list, its settings and the file and repository locations it
 * belongs to. Setting the title, colour, background image, snap flag or an accepted grid spacing
 * raises DashboardChangedEvent so listeners can redraw. Logging and the location strings raise
 * nothing. The background image setter turns a file name into an in-memory picture and asks the
 * controller to fetch repository files first.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.IO;
using SEQUEL.Dashboard.Components;
using SEQUEL.Dashboard.PropertyGridEditors;

namespace SEQUEL.Dashboard
{
    /// <summary>
    /// One dashboard: its components, its own settings (shown in the property grid when no
    /// component is selected) and where it was last loaded from or saved to.
    /// </summary>
    internal class DashboardObjectClass
    {
        private string _dashboardTitle = "";
        /// <summary>
        /// These start values match the rules below; the spacing of 10 lies inside the accepted
        /// range of 3 to 99.
        /// </summary>
        private Color _backColor = Color.White;
        private bool _snapToGrid;
        private int _gridSpacing = 10;
        private string _backgroundImageFileName = "";

        /// <summary>
        /// Raised when a setting that the design form shows (title, colour, background, grid)
        /// changes.
        /// </summary>
        public event EventHandler DashboardChangedEvent;

        public DashboardObjectClass(DashboardController controller)
        {
            Controller = controller;
            // Every location string starts empty rather than null, so callers can compare or join
            // them without checks.
            Components = new List<BaseComponent>();
            PcFileName = "";
            PcFilePath = "";
            SequelObjectLibrary = "";
            SequelObjectName = "";
            SequelObjectDescription = "";
            RepositoryName = "";
            RepositoryFilePath = "";
            RepositoryFileName = "";
        }

        internal DashboardController Controller { get; private set; }

        [Browsable(false)]
        public List<BaseComponent> Components { get; private set; }

        [Category("Appearance")]
        [DisplayName("Title")]
        [Description("Title of the dashboard window")]
        public string DashboardTitle
        {
            get { return _dashboardTitle; }
            set
            {
                _dashboardTitle = value;
                OnDashboardChanged();
            }
        }

        [Category("Appearance")]
        [DisplayName("Back Color")]
        [Description("Color of the dashboard work space")]
        public Color BackColor
        {
            get { return _backColor; }
            set
            {
                _backColor = value;
                OnDashboardChanged();
            }
        }

        /// <summary>
        /// A file name starting "*REPOSITORY" is copied from the repository by the host first.
        /// The picture is read into memory, so the file is not held open.
        /// </summary>
        [Category("Appearance")]
        [DisplayName("Background Image")]
        [Description("Disk location to load the background image from")]
        [Editor(typeof(GraphicEditor), typeof(UITypeEditor))]
        public string BackgroundImageFileName
        {
            get { return _backgroundImageFileName; }
            set
            {
                // A null name is stored as empty, so the StartsWith check and later reads never
                // meet null.
                _backgroundImageFileName = value ?? "";
                // The old picture is dropped before loading, so a failed load leaves no image
                // rather than the previous one.
                BackgroundImage = null;
                if (_backgroundImageFileName != "")
                {
                    string file = _backgroundImageFileName;
                    // The prefix is matched without regard to case.
                    bool repository = file.StartsWith("*REPOSITORY", StringComparison.CurrentCultureIgnoreCase);
                    // The controller may replace file with the path of a local copy; when it
                    // returns false, no load is tried and BackgroundImage stays null.
                    if (!repository || Controller.CopyFileFromRepository(ref file))
                    {
                        try
                        {
                            // Any failure, such as a missing file or a format Image cannot read,
                            // is swallowed and leaves BackgroundImage null.
                            BackgroundImage = Image.FromStream(new MemoryStream(File.ReadAllBytes(file)));
                        }
                        catch (Exception)
                        {
                        }
                        // The copied file is removed after the attempt whether or not the picture
                        // loaded, and a failed delete is ignored.
                        if (repository)
                        {
                            try { File.Delete(file); }
                            catch (Exception) { }
                        }
                    }
                }
                // Raised on every set, even if the value is unchanged or the load failed.
                OnDashboardChanged();
            }
        }

        [Browsable(false)]
        public Image BackgroundImage { get; private set; }

        [Category("Layout")]
        [DisplayName("Snap To Grid")]
        [Description("Align components to the grid while moving and sizing them")]
        public bool SnapToGrid
        {
            get { return _snapToGrid; }
            set
            {
                _snapToGrid = value;
                OnDashboardChanged();
            }
        }

        /// <summary>
        /// Only 3 to 99 are taken, as when a dashboard is loaded; other values keep the spacing.
        /// </summary>
        [Category("Layout")]
        [DisplayName("Grid Spacing")]
        [Description("Distance between grid lines in pixels (3 to 99)")]
        public int GridSpacing
        {
            get { return _gridSpacing; }
            set
            {
                // For example, 2 and 100 are ignored while 3 and 99 are stored; an ignored value
                // raises no event.
                if (value > 2 && value < 100)
                {
                    _gridSpacing = value;
                    OnDashboardChanged();
                }
            }
        }

        /// <summary>
        /// Unlike the settings above, changing this raises no change event.
        /// </summary>
        [Category("Behavior")]
        [Description("Write a debug log while the dashboard runs")]
        public bool Logging { get; set; }

        /// <summary>
        /// These location values are kept out of the property grid and raise no change event when
        /// set.
        /// </summary>
        [Browsable(false)]
        public string PcFileName { get; set; }

        [Browsable(false)]
        public string PcFilePath { get; set; }

        [Browsable(false)]
        public string SequelObjectLibrary { get; set; }

        [Browsable(false)]
        public string SequelObjectName { get; set; }

        [Browsable(false)]
        public string SequelObjectDescription { get; set; }

        [Browsable(false)]
        public string RepositoryName { get; set; }

        [Browsable(false)]
        public string RepositoryFilePath { get; set; }

        [Browsable(false)]
        public string RepositoryFileName { get; set; }

        private void OnDashboardChanged()
        {
            // With no subscribers, nothing is called.
            DashboardChangedEvent?.Invoke(this, EventArgs.Empty);
        }
    }
}
