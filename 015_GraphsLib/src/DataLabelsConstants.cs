/*
 * Data labels are off (0), or drawn in monochrome (1) or colour (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F5C-96A4-11CF-823E-000021570103")]

public enum DataLabelsConstants {

	graphOff = 0,
	graphMonochromeLabels = 1,
	graphColorLabels = 2

}

} // namespace GraphsLib
