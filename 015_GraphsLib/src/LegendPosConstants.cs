/*
 * Eight legend positions, 0 to 7. They run counter-clockwise from right through top, left and
 * bottom, ending at bottom right.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F7A-96A4-11CF-823E-000021570103")]

public enum LegendPosConstants {

	graphLegendRight = 0,
	graphLegendTopRight = 1,
	graphLegendTop = 2,
	graphLegendTopLeft = 3,
	graphLegendLeft = 4,
	graphLegendBottomLeft = 5,
	graphLegendBottom = 6,
	graphLegendBottomRight = 7
}

} // namespace GraphsLib
