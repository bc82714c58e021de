using System.Drawing;

namespace SEQUEL.Dashboard
{
    /// <summary>
    /// The settings a new dashboard starts with. The host keeps them between sessions through the
    /// controller's defaults events.
    /// </summary>
    internal class DashboardDefaults
    {
        internal string DashboardTitle { get; set; }

        internal Color WorkspaceColor { get; set; }

        internal bool SnapToGrid { get; set; }

        internal int GridSpacing { get; set; }
    }
}
