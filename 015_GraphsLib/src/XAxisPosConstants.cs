/*
 * The X axis sits at the default place (0), at the top (1) or at the bottom (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F94-96A4-11CF-823E-000021570103")]

public enum XAxisPosConstants {

	graphDefault = 0,
	graphXAxisTop = 1,
	graphXAxisBottom = 2

}

} // namespace GraphsLib
