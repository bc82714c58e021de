/*
 * Selects which stored data to reset: 0 selects none, 9 selects all data, and every other value
 * from 1 to 26 names a single kind of data.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F5D-96A4-11CF-823E-000021570103")]

public enum DataResetConstants {

	graphNone = 0,
	graphGraphData = 1,
	graphColorData = 2,
	graphExtraData = 3,
	graphLabelText = 4,
	graphLegendText = 5,
	graphPatternData = 6,
	graphSymbolData = 7,
	graphXPosData = 8,
	graphAllData = 9,
	graphFontInfo = 10,
	graphYLabelText = 11,
	graphZLabelText = 12,
	graphZPosData = 13,
	graphEBarGraphDataMinus = 14,
	graphEBarGraphDataPlus = 15,
	graphEBarXPosDataMinus = 16,
	graphEBarXPosDataPlus = 17,
	graphDataLabelText = 18,
	graphOverlayData = 19,
	graphDataFields = 20,
	graphMapRefStrings = 21,
	graphXPosFields = 22,
	graphOverlayXPosData = 23,
	graphOverlayExtraData = 24,
	graphTrendSets = 25,
	graphOverlayTrendSets = 26,
	/// <summary>
	/// Values 27 and 28 carry a different prefix from the rest. As with every member, callers pass
	/// the integer value, not the name, so no member may be renumbered.
	/// </summary>
	gsrSaveDataImmed = 27,
	gsrRestoreDataImmed = 28

}

} // namespace GraphsLib
