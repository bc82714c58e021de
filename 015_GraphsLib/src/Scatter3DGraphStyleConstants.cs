/*
 * 3D scatter styles, 0 to 3. Every value includes symbols, with sticks, lines or both added.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F71-96A4-11CF-823E-000021570103")]

public enum Scatter3DGraphStyleConstants {

	graphSymbols = 0,
	graphSticks_Symbols = 1,
	graphLines_Symbols = 2,
	graphLines_Sticks_Symbols = 3

}

} // namespace GraphsLib
