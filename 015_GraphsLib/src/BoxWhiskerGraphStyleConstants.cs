/*
 * Names three box-whisker styles, 0 to 2, with 0 as the default.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F6F-96A4-11CF-823E-000021570103")]

public enum BoxWhiskerGraphStyleConstants {

	graphDefault = 0,
	graphNoSamples = 1,
	graphParametric = 2
}

} // namespace GraphsLib
