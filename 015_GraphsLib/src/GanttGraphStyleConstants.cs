/*
 * Gantt-graph styles: default (0) or spaced bars (1).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("827E9F6A-96A4-11CF-823E-000021570103")]

public enum GanttGraphStyleConstants {

	graphDefault = 0,
	graphSpacedBars = 1

}

} // namespace GraphsLib
