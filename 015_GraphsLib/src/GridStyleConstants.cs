/*
 * No grid (0), horizontal (1), vertical (2), or both at once as 3 = 1 + 2.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F74-96A4-11CF-823E-000021570103")]

public enum GridStyleConstants {

	graphNone = 0,
	graphHorizontal = 1,
	graphVertical = 2,
	graphHorizontal_Vertical = 3

}

} // namespace GraphsLib
