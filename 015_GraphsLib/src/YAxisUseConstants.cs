/*
 * Selects the left (0) or right (1) Y axis as the target.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F99-96A4-11CF-823E-000021570103")]

public enum YAxisUseConstants {

	graphYAxisLeft = 0,
	graphYAxisRight = 1

}

} // namespace GraphsLib
