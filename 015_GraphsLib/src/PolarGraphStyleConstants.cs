/*
 * Polar styles use the line-graph bit layout: symbols is 1, sticks is 2 and lines is 4. For
 * example, 6 is lines plus sticks.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("EFD159B1-8F23-11D0-B0DB-004095AAB0BE")]

public enum PolarGraphStyleConstants {

	graphDefault = 0,
	graphSymbols = 1,
	graphSticks = 2,
	graphSticks_Symbols = 3,
	graphLines = 4,
	graphLines_Symbols = 5,
	graphLines_Sticks = 6,
	graphLines_Sticks_Symbols = 7
}

} // namespace GraphsLib
