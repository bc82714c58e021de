/*
 * Numbers twenty-three graph types: 0 means none, and 1 to 22 cover the pie, bar, Gantt, line,
 * area, scatter, polar, bubble, surface and time-series kinds.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F72-96A4-11CF-823E-000021570103")]

public enum GraphTypeConstants {

	graphNone = 0,
	graphPie2D = 1,
	gphPie3D = 2,
	gphBar2D = 3,
	gphBar3D = 4,
	graphGantt = 5,
	gphLine = 6,
	graphLogLin = 7,
	graphArea = 8,
	graphScatter = 9,
	graphPolar = 10,
	graphHLC = 11,
	graphBubble = 12,
	graphTape = 13,
	graphArea3D = 14,
	graphLogLog = 15,
	graphLinLog = 16,
	graphBoxWhisker = 17,
	graphOpenHLC = 18,
	graphCandlestick = 19,
	graphSurface = 20,
	graphScatter3D = 21,
	/// <summary>
	/// Callers exchange the integer, not the name, so inserting a member in the middle of the list
	/// would shift every later value.
	/// </summary>
	graphTimeSeries = 22
}

} // namespace GraphsLib
