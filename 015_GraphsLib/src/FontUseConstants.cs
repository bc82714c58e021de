/*
 * Picks which text a font setting targets: graph title, other titles, labels, legend, or all text
 * at 4.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F64-96A4-11CF-823E-000021570103")]

public enum FontUseConstants {

	graphGraphTitle = 0,
	graphOtherTitles = 1,
	graphLabels = 2,
	graphLegend = 3,
	graphAllText = 4

}

} // namespace GraphsLib
