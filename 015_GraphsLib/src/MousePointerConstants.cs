/*
 * Seven pointer shapes, 0 to 6, from arrow and I-beam through hourglass, crosshair, up arrow and
 * size to icon.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F7D-96A4-11CF-823E-000021570103")]

public enum MousePointerConstants {

	graphArrow = 0,
	graphIBeam = 1,
	graphHourglass = 2,
	graphCrosshair = 3,
	graphUpArrow = 4,
	graphSize = 5,
	graphIcon = 6

}

} // namespace GraphsLib
