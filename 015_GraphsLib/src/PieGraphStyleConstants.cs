/*
 * Bit flags summed into 0 to 7: no label lines is 1, coloured labels is 2 and percent labels is 4.
 * For example, 7 combines all three.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F6D-96A4-11CF-823E-000021570103")]

public enum PieGraphStyleConstants {

	graphDefault = 0,
	graphNoLabelLines = 1,
	graphColoredLabels = 2,
	graphColoredLabelsWithoutLines = 3,
	graphPercentLabels = 4,
	graphPercentLabelsWithoutLines = 5,
	graphPercentColoredLabels = 6,
	graphPercentColoredLabelsWithoutLines = 7

}

} // namespace GraphsLib
