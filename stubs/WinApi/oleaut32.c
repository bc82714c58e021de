/* Stands in for oleaut32.dll: a date and time to the OLE automation date. */
#include "winapi.h"

struct system_time { uint16_t year, month, day_of_week, day, hour, minute, second, milliseconds; };

/* Days from 1899-12-30 (the OLE date's day 0), by the Gregorian calendar. */
static long ole_day(long y, long m, long d)
{
    y -= m <= 2;
    long era = (y >= 0 ? y : y - 399) / 400, yoe = y - era * 400;
    long doy = (153 * (m + (m > 2 ? -3 : 9)) + 2) / 5 + d - 1, doe = yoe * 365 + yoe / 4 - yoe / 100 + doy;
    return era * 146097 + doe - 719468 + 25569;
}

/* Days since 1899-12-30 plus the time as the fraction of a day (milliseconds dropped); before day 0 the
   fraction counts away from zero, as OLE dates do. Years 100 to 9999; an invalid date answers FALSE. */
WINAPI BOOL SystemTimeToVariantTime(const struct system_time *st, double *date)
{
    static const int month_days[] = {31, 29, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31};
    if (st->year < 100 || st->year > 9999 || st->month < 1 || st->month > 12 || st->day < 1 ||
        st->day > month_days[st->month - 1] || st->hour > 23 || st->minute > 59 || st->second > 59)
        return FALSE;
    if (st->month == 2 && st->day == 29 && (st->year % 4 || (st->year % 100 == 0 && st->year % 400)))
        return FALSE;
    long day = ole_day(st->year, st->month, st->day);
    double time = (st->hour * 3600 + st->minute * 60 + st->second) / 86400.0;
    *date = day >= 0 ? day + time : day - time;
    return TRUE;
}
