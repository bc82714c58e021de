/*
 * Time-series styles: default (0) or continuous line (1).
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("EFD159B2-8F23-11D0-B0DB-004095AAB0BE")]

public enum TimeSeriesGraphStyleConstants {

	graphDefault = 0,
	graphContinuousLine = 1
}

} // namespace GraphsLib
