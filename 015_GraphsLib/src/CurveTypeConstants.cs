/*
 * Names thirteen curve forms, 0 to 12, running from a variable-order polynomial through
 * logarithmic, exponential, power and inverse forms to spline and moving averages.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F5B-96A4-11CF-823E-000021570103")]

public enum CurveTypeConstants {

	graphVariableOrderPolynomial = 0,
	graphLogarithmic = 1,
	graphExponential1 = 2,
	graphExponential2 = 3,
	graphPower = 4,
	graphInverse1 = 5,
	graphInverse2 = 6,
	graphInverse3 = 7,
	graphInverse4 = 8,
	graphInverse5 = 9,
	graphSpline = 10,
	graphMovingAverage1 = 11,
	graphMovingAverage2 = 12
}

} // namespace GraphsLib
