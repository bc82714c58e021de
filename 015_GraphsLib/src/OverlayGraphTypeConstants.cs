/*
 * Holds only a default value, 0, exposed to COM by a fixed GUID.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F80-96A4-11CF-823E-000021570103")]

public enum OverlayGraphTypeConstants {

	graphDefault = 0

}

} // namespace GraphsLib
