/*
 * Off/on switch, 0 and 1, for random data.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F88-96A4-11CF-823E-000021570103")]

public enum RandomDataConstants {

	gphOff = 0,
	graphOn = 1

}

} // namespace GraphsLib
