/*
 * Three states for the cage flip: off (0), on (1), or back face only (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F59-96A4-11CF-823E-000021570103")]

public enum CageFlipConstants {

	graphOff = 0,
	graphOn = 1,
	graphBackFaceOnly = 2

}

} // namespace GraphsLib
