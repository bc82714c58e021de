/*
 * Placement choices for the left title: horizontal, vertical up, vertical down, and a further
 * value, 3.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F79-96A4-11CF-823E-000021570103")]

public enum LeftTitleStyleConstants {

	graphHorizontal = 0,
	graphVerticalUp = 1,
	graphVerticalDown = 2,
	gslBottom = 3
}

} // namespace GraphsLib
