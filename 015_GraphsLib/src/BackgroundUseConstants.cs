/*
 * Selects one of seven targets, 0 to 6, from the whole graph through the axes and each title to
 * the legend.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F58-96A4-11CF-823E-000021570103")]

public enum BackgroundUseConstants {

	graphGraph = 0,
	graphGraphAxes = 1,
	graphGraphTitle = 2,
	graphLeftTitle = 3,
	graphRightTitle = 4,
	graphBottomTitle = 5,
	graphLegend = 6

}

} // namespace GraphsLib
