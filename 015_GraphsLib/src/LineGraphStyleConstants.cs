/*
 * Bit flags summed into 0 to 7: symbols is 1, sticks is 2 and lines is 4. For example, lines plus
 * symbols is 5.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F6C-96A4-11CF-823E-000021570103")]

public enum LineGraphStyleConstants {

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
