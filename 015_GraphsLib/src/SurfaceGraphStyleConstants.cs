/*
 * Six surface styles, 0 to 5, that mix boundary, panels and side wall. The numbers are not bit
 * flags, since 3 includes the side wall.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F70-96A4-11CF-823E-000021570103")]

public enum SurfaceGraphStyleConstants {

	graphDefault = 0,
	graphBoundaryOnly = 1,
	graphPanelsOnly = 2,
	graphBoundary_Panels_SideWall = 3,
	graphBoundary_SideWall = 4,
	graphPanels_SideWall = 5
}

} // namespace GraphsLib
