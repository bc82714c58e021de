/*
 * Selects graph data (0) or X-position data (1) as the target.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F62-96A4-11CF-823E-000021570103")]

public enum EBarUseConstants {

	graphGraphData = 0,
	graphXPosData = 1

}

} // namespace GraphsLib
