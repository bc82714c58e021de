/*
 * Chooses thick walls (0) or thin walls (1), under a fixed COM GUID.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F5A-96A4-11CF-823E-000021570103")]

public enum CageStyleConstants {

	graphThickWalls = 0,
	graphThinWalls = 1

}

} // namespace GraphsLib
