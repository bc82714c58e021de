/*
 * Standard (0) or enhanced (1) index style, made COM-visible by a fixed GUID.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F76-96A4-11CF-823E-000021570103")]

public enum IndexStyleConstants {

	graphStandard = 0,
	graphEnhanced = 1

}

} // namespace GraphsLib
