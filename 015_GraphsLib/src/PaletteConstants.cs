/*
 * Fourteen palettes, 0 to 13: default, pastel and grayscale first, then members 3 to 12 carrying a
 * 128 suffix, and a final value, 13.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F84-96A4-11CF-823E-000021570103")]

public enum PaletteConstants {

	graphDefault = 0,
	graphPastel = 1,
	graphGrayscale = 2,
	graphGrayscale128 = 3,
	graphPastel128 = 4,
	graphRBGCMY128 = 5,
	graphRainbow128 = 6,
	graphRedscale128 = 7,
	graphGreenscale128 = 8,
	graphBluescale128 = 9,
	graphCyanscale128 = 10,
	graphMagentascale128 = 11,
	graphYellowscale128 = 12,
	gscMedium = 13

}

} // namespace GraphsLib
