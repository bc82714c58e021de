/*
 * Ticks are off, on, X only or Y only, numbered 0 to 3.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F8F-96A4-11CF-823E-000021570103")]

public enum TicksConstants {

	graphOff = 0,
	graphOn = 1,
	graphXTicksOnly = 2,
	graphYTicksOnly = 3

}

} // namespace GraphsLib
