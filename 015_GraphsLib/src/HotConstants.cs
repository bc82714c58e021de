/*
 * Two states, 0 and 1, exposed to COM under a fixed GUID.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F75-96A4-11CF-823E-000021570103")]

public enum HotConstants {

	gphNotHot = 0,
	gphHotHouse = 1

}

} // namespace GraphsLib
