/*
 * The Y axis sits at the default place (0), on the left (1) or on the right (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F97-96A4-11CF-823E-000021570103")]

public enum YAxisPosConstants {

	graphDefault = 0,
	graphYAxisLeft = 1,
	graphYAxisRight = 2

}

} // namespace GraphsLib
