/*
 * Z-axis origin: default (0), variable (1) or user-defined (2).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F9A-96A4-11CF-823E-000021570103")]

public enum ZAxisStyleConstants {

	graphDefault = 0,
	graphVariableOrigin = 1,
	graphUserDefined = 2

}

} // namespace GraphsLib
