/*
 * Holds only a default value, 0, under a fixed COM GUID.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F66-96A4-11CF-823E-000021570103")]

public enum NoneGraphStyleConstants {

	graphDefault = 0

}

} // namespace GraphsLib
