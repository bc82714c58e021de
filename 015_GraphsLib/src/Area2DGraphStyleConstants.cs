/*
 * Names the five 2D area-graph styles, numbered 0 to 4, under a fixed COM GUID.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("EFD159B0-8F23-11D0-B0DB-004095AAB0BE")]

public enum Area2DGraphStyleConstants {

	graphDefault = 0,
	graphAbsolute = 1,
	graphPercentage = 2,
	graphSemilog = 3,
	graphSemilog_Absolute = 4

}

} // namespace GraphsLib
