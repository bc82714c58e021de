/*
 * Overlay off (0), sharing the main scale (1), or using its own scale (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F7E-96A4-11CF-823E-000021570103")]

public enum OverlayGraphConstants {

	graphOff = 0,
	graphSameScale = 1,
	graphOwnScale = 2

}

} // namespace GraphsLib
