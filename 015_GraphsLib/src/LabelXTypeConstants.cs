/*
 * X-label formats 0 to 4: default, date, time, date and time together (3 = 1 + 2), or dates that
 * skip weekends.
 */
using System.Runtime.InteropServices;

namespace GraphsLib {

[Guid("EFD159B3-8F23-11D0-B0DB-004095AAB0BE")]

public enum LabelXTypeConstants {

	graphDefault = 0,
	graphDate = 1,
	graphTime = 2,
	graphDate_Time = 3,
	graphDate_SkipWeekends = 4
}

} // namespace GraphsLib
