/*
 * Names three 3D area-graph styles, 0 to 2, under a fixed COM GUID.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F67-96A4-11CF-823E-000021570103")]

public enum Area3DGraphStyleConstants {

	graphDefault = 0,
	graphAbsolute = 1,
	graphPercentage = 2

}

} // namespace GraphsLib
