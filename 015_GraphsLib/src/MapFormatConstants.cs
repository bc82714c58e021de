/*
 * Map output formats: client-side (0), NCSA server style (1) or CERN server style (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("EE259090-9AEF-11D0-B0E8-004095AAB0BE")]

public enum MapFormatConstants {

	graphMapClient = 0,
	graphMapNcsaServer = 1,
	graphMapCernServer = 2

}

} // namespace GraphsLib
