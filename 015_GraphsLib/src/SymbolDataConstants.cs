/*
 * Fourteen data-point marker shapes, 0 to 13. Box-cross plus is 10 and box-cross times is 11, so
 * convert overlay symbols by name, not by value.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F8D-96A4-11CF-823E-000021570103")]

public enum SymbolDataConstants {

	graphCrossPlus = 0,
	graphCrossTimes = 1,
	graphTriangleUp = 2,
	graphSolidTriangleUp = 3,
	graphTriangleDown = 4,
	graphSolidTriangleDown = 5,
	graphSquare = 6,
	graphSolidSquare = 7,
	graphDiamond = 8,
	graphSolidDiamond = 9,
	graphBoxCrossPlus = 10,
	graphBoxCrossTimes = 11,
	graphCircle = 12,
	graphSolidCircle = 13

}

} // namespace GraphsLib
