/*
 * Names five background styles, 0 to 4, with 0 as the default and 1 to 4 as frame, shadow, raised
 * and lowered.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F57-96A4-11CF-823E-000021570103")]

public enum BackgroundStyleConstants {

	graphDefault = 0,
	graphFrame = 1,
	graphDropShadow = 2,
	graphRaised = 3,
	graphLowered = 4

}

} // namespace GraphsLib
