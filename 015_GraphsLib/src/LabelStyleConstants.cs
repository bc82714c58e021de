/*
 * Label text runs horizontally (0) or vertically (1), under a fixed COM GUID.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F78-96A4-11CF-823E-000021570103")]

public enum LabelStyleConstants {

	graphHorizontal = 0,
	graphVertical = 1

}

} // namespace GraphsLib
