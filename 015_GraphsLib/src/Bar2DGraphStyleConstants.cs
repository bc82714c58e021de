/*
 * Names twelve 2D bar-graph styles, 0 to 11; each even value is an upright style and the next odd
 * value is its horizontal form.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F68-96A4-11CF-823E-000021570103")]

public enum Bar2DGraphStyleConstants {

	graphDefault = 0,
	graphHorizontal = 1,
	graphStacked = 2,
	graphHorizontal_Stacked = 3,
	graphStacked_Percent = 4,
	graphHorizontal_Stacked_Percent = 5,
	graphDefault_2 = 6,
	graphHorizontal_2 = 7,
	graphFloating = 8,
	graphHorizontal_Floating = 9,
	graphPareto = 10,
	graphHorizontal_Pareto = 11

}

} // namespace GraphsLib
