/*
 * Scatter styles: default (0), curve (1), symbols (2), and both as 3 = 1 + 2.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F6E-96A4-11CF-823E-000021570103")]

public enum ScatterGraphStyleConstants {

	graphDefault = 0,
	graphCurve = 1,
	graphSymbols = 2,
	graphCurve_Symbols = 3

}

} // namespace GraphsLib
