/*
 * Bit flags combined into 0 to 7: italic is 1, bold is 2 and underlined is 4. For example, 6 = 4 +
 * 2 is underlined bold.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F63-96A4-11CF-823E-000021570103")]

public enum FontStyleConstants {

	graphDefault = 0,
	graphItalic = 1,
	graphBold = 2,
	graphBold_Italic = 3,
	graphUnderlined = 4,
	graphUnderlined_Italic = 5,
	graphUnderlined_Bold = 6,
	graphUnderlined_Bold_Italic = 7

}

} // namespace GraphsLib
