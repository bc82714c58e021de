/*
 * Six rules, 0 to 5, for treating data as missing: the default, zero values, or values set by the
 * low and high limits.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F9E-96A4-11CF-823E-000021570103")]

public enum MissingDataConstants {

	graphDefault = 0,
	graphZeroData = 1,
	graphBelowLowLimit = 2,
	graphAboveHighLimit = 3,
	graphOutsideLimits = 4,
	graphInsideLimits = 5

}

} // namespace GraphsLib
