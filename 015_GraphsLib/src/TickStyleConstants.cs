/*
 * Tick marks sit through (0), inside (1) or outside (2) the axes.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("EFD159B5-8F23-11D0-B0DB-004095AAB0BE")]

public enum TickStyleConstants {

	graphThroughAxes = 0,
	graphInsideAxes = 1,
	graphOutsideAxes = 2
}

} // namespace GraphsLib
