/*
 * Line treatments for missing points, 0 to 4: omit, keep the same style, or draw solid, patterned
 * or thick.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("EFD159B4-8F23-11D0-B0DB-004095AAB0BE")]

public enum MissingLineModeConstants {

	graphOmit = 0,
	graphSameStyle = 1,
	graphSolid = 2,
	graphPatterned = 3,
	graphThick = 4

}

} // namespace GraphsLib
