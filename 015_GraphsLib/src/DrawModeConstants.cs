/*
 * Lists fifteen drawing and output modes, 0 to 14. Value 0 names the invalid mode and each later
 * value names one operation.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F5E-96A4-11CF-823E-000021570103")]

public enum DrawModeConstants {

	gphInvalid = 0,
	graphClear = 1,
	gphDraw = 2,
	gphBlit = 3,
	gphCopy = 4,
	gphPrint = 5,
	gphWrite = 6,
	graphRotate = 7,
	graphUpdate = 8,
	gphReadProperties = 9,
	gphSaveGraph = 10,
	graphSaveAll = 11,
	graphWriteMap = 12,
	graphAppendMap = 13,
	graphWriteTransparent = 14

}

} // namespace GraphsLib
