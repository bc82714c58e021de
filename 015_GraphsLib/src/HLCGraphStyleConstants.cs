/*
 * HLC styles; 3 (no bars) is the sum of no close bar (1) and no high-low bars (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F6B-96A4-11CF-823E-000021570103")]

public enum HLCGraphStyleConstants {

	graphDefault = 0,
	graphNoCloseBar = 1,
	graphNoHighLowBars = 2,
	graphNoBars = 3

}

} // namespace GraphsLib
