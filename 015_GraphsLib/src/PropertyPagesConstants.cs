/*
 * Right-click property pages are disabled (0) or enabled (1), or are shown at once (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F87-96A4-11CF-823E-000021570103")]

public enum PropertyPagesConstants {

	graphRightMouseClickDisabled = 0,
	graphRightMouseClickEnabled = 1,
	graphDisplayNow = 2

}

} // namespace GraphsLib
