/*
 * Picks one of fifteen drawn elements, 0 to 14. These cover the titles, labels, legend, axes and
 * grids, the statistics lines, the curve, data labels and limit lines.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F65-96A4-11CF-823E-000021570103")]

public enum ForegroundUseConstants {

	graphGraphTitle = 0,
	graphLeftTitle = 1,
	graphRightTitle = 2,
	graphBottomTitle = 3,
	graphLabels = 4,
	graphLegend = 5,
	graphAxes = 6,
	graphGrids = 7,
	graphMean = 8,
	graphMinMax = 9,
	graphStandardDeviation = 10,
	graphBestFit = 11,
	graphCurve = 12,
	graphDataLabels = 13,
	graphLimitLines = 14

}

} // namespace GraphsLib
