/*
 * Toolbar modes, 0 to 3, where 3 names design time together with run time.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F90-96A4-11CF-823E-000021570103")]

public enum ToolbarConstants {

	gspToolbarNone = 0,
	graphDesignTime = 1,
	gspToolbar3D = 2,
	graphDesignTime_RunTime = 3

}

} // namespace GraphsLib
