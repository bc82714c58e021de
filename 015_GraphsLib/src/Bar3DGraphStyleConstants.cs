/*
 * Names twelve 3D bar-graph styles, 0 to 11, pairing each upright style with a horizontal one at
 * the next odd value.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F69-96A4-11CF-823E-000021570103")]

public enum Bar3DGraphStyleConstants {

	graphDefault = 0,
	graphHorizontal = 1,
	graphStacked = 2,
	graphHorizontal_Stacked = 3,
	graphStacked_Percent = 4,
	graphHorizontal_Stacked_Percent = 5,
	/// <summary>
	/// Only values 6 and 7 differ in name from Bar2DGraphStyleConstants; every other value carries
	/// the same name.
	/// </summary>
	graphZClustered = 6,
	graphHorizontal_ZClustered = 7,
	graphFloating = 8,
	graphHorizontal_Floating = 9,
	graphPareto = 10,
	graphHorizontal_Pareto = 11
}

} // namespace GraphsLib
