/*
 * Label display settings: off, on, X labels only, Y labels only, and a fifth value, 4.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F77-96A4-11CF-823E-000021570103")]

public enum LabelsConstants {

	graphOff = 0,
	graphOn = 1,
	graphXLabelsOnly = 2,
	graphYLabelsOnly = 3,
	gslOrthogonal = 4

}

} // namespace GraphsLib
