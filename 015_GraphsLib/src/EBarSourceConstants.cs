/*
 * Names the sources for EBar values: none (0), a fixed value, a data value, standard deviation,
 * standard error, or user-defined (5).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F60-96A4-11CF-823E-000021570103")]

public enum EBarSourceConstants {

	graphNone = 0,
	graphFixedValue = 1,
	graphDataValue = 2,
	graphStandardDeviation = 3,
	graphStandardError = 4,
	graphUserDefined = 5

}

} // namespace GraphsLib
