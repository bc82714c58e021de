/*
 * Limit lines are off, high, low, both (3 = 1 + 2), or both with shading between them (4).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F9C-96A4-11CF-823E-000021570103")]

public enum LimitLinesConstants {

	graphOff = 0,
	graphHigh = 1,
	graphLow = 2,
	graphBoth = 3,
	graphBothShadeBetween = 4

}

} // namespace GraphsLib
