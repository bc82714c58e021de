/*
 * Tool states: enabled (0), disabled (1), or a custom event (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F91-96A4-11CF-823E-000021570103")]

public enum ToolStatConstants {

	graphEnabled = 0,
	graphDisabled = 1,
	graphCustomEvent = 2

}

} // namespace GraphsLib
