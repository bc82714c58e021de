/*
 * Chooses monochrome (0) or colour (1) drawing, under a fixed COM GUID.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F5F-96A4-11CF-823E-000021570103")]

public enum DrawStyleConstants {

	graphMonochrome = 0,
	graphColor = 1

}

} // namespace GraphsLib
