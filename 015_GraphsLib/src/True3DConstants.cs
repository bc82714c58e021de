/*
 * 3D setting: off, on, isometric, or a fourth mode at 3.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F92-96A4-11CF-823E-000021570103")]

public enum True3DConstants {

	graphOff = 0,
	graphOn = 1,
	graphIsometric = 2,
	gsxRect3D = 3

}

} // namespace GraphsLib
