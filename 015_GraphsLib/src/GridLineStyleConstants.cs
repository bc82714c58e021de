/*
 * Line patterns for grid lines, 0 to 5, from solid through dashed, dotted and dash-dot-dot to
 * null.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F73-96A4-11CF-823E-000021570103")]

public enum GridLineStyleConstants {

	graphSolid = 0,
	graphDashed = 1,
	graphDotted = 2,
	graphDashDot = 3,
	graphDashDotDot = 4,
	graphNull = 5

}

} // namespace GraphsLib
