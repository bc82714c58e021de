/*
 * Bit flags summed into 0 to 31: mean is 1, min/max is 2, standard deviation is 4, best fit is 8
 * and curve fit is 16. Each member names exactly one combination.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F7C-96A4-11CF-823E-000021570103")]

public enum LineStatsConstants {

	graphNone = 0,
	graphMean = 1,
	graphMinMax = 2,
	graphMean_MinMax = 3,
	graphStdDev = 4,
	graphStdDev_Mean = 5,
	graphStdDev_MinMax = 6,
	graphStdDev_MinMax_Mean = 7,
	graphBestFit = 8,
	graphBestFit_Mean = 9,
	graphBestFit_MinMax = 10,
	graphBestFit_MinMax_Mean = 11,
	/// <summary>
	/// As a trace, best fit with standard deviation and mean is 8 + 4 + 1 = 13, which is the value
	/// of graphBestFit_StdDev_Mean.
	/// </summary>
	graphBestFit_StdDev = 12,
	graphBestFit_StdDev_Mean = 13,
	graphBestFit_StdDev_MinMax = 14,
	graphBestFit_StdDev_MinMax_Mean = 15,
	graphCurveFit = 16,
	graphCurveFit_Mean = 17,
	graphCurveFit_MinMax = 18,
	/// <summary>
	/// The order of names varies (Mean_MinMax here, MinMax_Mean elsewhere), but the value alone
	/// fixes the combination: 19 = 16 + 1 + 2.
	/// </summary>
	graphCurveFit_Mean_MinMax = 19,
	graphCurveFit_StdDev = 20,
	graphCurveFit_StdDev_Mean = 21,
	graphCurveFit_StdDev_MinMax = 22,
	graphCurveFit_StdDev_MinMax_Mean = 23,
	graphCurveFitBestFit = 24,
	graphCurveFit_BestFit_Mean = 25,
	graphCurveFit_BestFit_MinMax = 26,
	graphCurveFit_BestFit_MinMax_Mean = 27,
	graphCurveFit_BestFit_StdDev = 28,
	graphCurveFit_BestFit_StdDev_Mean = 29,
	graphCurveFit_BestFit_StdDev_MinMax = 30,
	graphCurveFit_BestFit_StdDev_MinMax_Mean = 31

}

} // namespace GraphsLib
