/*
 * Prints in monochrome (0) or colour (1); adding 2 adds a border, so 3 is colour with a border.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F86-96A4-11CF-823E-000021570103")]

public enum PrintStyleConstants {

	gphMonochrome = 0,
	gphColor = 1,
	graphMonochromeWithBorder = 2,
	graphColorWithBorder = 3

}

} // namespace GraphsLib
