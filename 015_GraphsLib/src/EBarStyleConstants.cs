/*
 * Chooses both bars (0), only minus bars (1) or only plus bars (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F61-96A4-11CF-823E-000021570103")]

public enum EBarStyleConstants {

	graphBothBars = 0,
	graphMinusBarsOnly = 1,
	graphPlusBarsOnly = 2

}

} // namespace GraphsLib
