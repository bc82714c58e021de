/*
 * Names the backdrop choices: none (0), or an image that is centred, tiled or stretched (1 to 3).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F56-96A4-11CF-823E-000021570103")]

public enum BackdropStyleConstants {

	graphNone = 0,
	graphCentredImage = 1,
	graphTiledImage = 2,
	graphStretchedImage = 3

}

} // namespace GraphsLib
