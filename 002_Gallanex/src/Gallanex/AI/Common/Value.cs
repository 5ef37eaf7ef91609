/*
 * Built-in expression functions as static methods that take loosely typed object arguments and
 * return plain values. Some date readers use a DateTime argument directly or parse its string form
 * with the current culture, others test it with the Visual Basic IsDate helper; in both cases null
 * or unparseable input gives 0 or DateTime.MinValue instead of an exception. Math helpers treat
 * null as zero, and the number conversions fall back on HelpersStrings.StripNonNumeric to pull
 * digits out of text.
 */
using System;
using System.Linq;
using Microsoft.VisualBasic;
using System.Threading;
using System.Globalization;
using Gallanex.AI.Common;

namespace Gallanex.AI.Common;

/// <summary>
/// A class implementing built-in expression functions
/// </summary>
public class Value
{
	// Date functions
	public static int GetDayOfWeek(object value)
	{
		// DBNull from a data row counts as null; results follow DayOfWeek, so 0 stands for Sunday
		// as well as for null or unparseable input.
		if (value == null || value == DBNull.Value) return 0;

		if (value is DateTime dt)
			return (int)dt.DayOfWeek;

		if (DateTime.TryParse(Convert.ToString(value), out DateTime parsed))
			return (int)parsed.DayOfWeek;

		return 0;
	}

	public static int GetDayOfMonth(object dt1)
	{
		try
		{
			// IsDate accepts DateTime values and strings that convert to dates, so other input
			// returns 0 before Convert.ToDateTime could throw.
			if (!Information.IsDate(dt1) | !Information.IsDate(dt1))
				return 0;
			else
				return Convert.ToDateTime(dt1).Day;
		}
		catch (Exception)
		{ throw; }
	}

	public static int GetDayOfYear(object value)
	{
		if (value == null || value == DBNull.Value)
			return 0;

		if (value is DateTime dt)
			return dt.DayOfYear;

		if (DateTime.TryParse(Convert.ToString(value), out DateTime parsed))
			return parsed.DayOfYear;

		return 0;
	}

	public static int GetDay(object dt1)
	{
		try
		{
			if (!Information.IsDate(dt1) | !Information.IsDate(dt1))
				return 0;
			else
				return Convert.ToDateTime(dt1).Day;
		}
		catch (Exception)
		{ throw; }
	}

	public static int GetMonth(object value)
	{
		if (value == null || value == DBNull.Value)
			return 0;

		if (value is DateTime dt)
			return dt.Month;

		if (DateTime.TryParse(Convert.ToString(value), out DateTime parsed))
			return parsed.Month;

		return 0;
	}

	public static int GetHour(object value)
	{
		if (value == null || value == DBNull.Value)
			return 0;

		if (value is DateTime dt)
			return dt.Hour;

		if (DateTime.TryParse(Convert.ToString(value), out DateTime parsed))
			return parsed.Hour;

		return 0;
	}

	public static int GetYear(object value)
	{
		if (value == null || value == DBNull.Value)
			return 0;

		if (value is DateTime dt)
			return dt.Year;

		if (DateTime.TryParse(Convert.ToString(value), out DateTime parsed))
			return parsed.Year;

		return 0;
	}

	public static int DateDiffDay(object dt1, object dt2)
	{
		try
		{

			if (!DateTime.TryParse(Convert.ToString(dt1), out DateTime d1) ||
			!DateTime.TryParse(Convert.ToString(dt2), out DateTime d2))
				return 0;

			// Only calendar dates are compared: 23:00 one day to 01:00 the next is 1 day, and a
			// second date earlier than the first gives a negative count.
			return (int)(d2.Date - d1.Date).TotalDays;
		}
		catch (Exception)
		{ throw; }
	}

	public static int DateDiffHour(object dt1, object dt2)
	{
		try
		{

			if (!DateTime.TryParse(Convert.ToString(dt1), out DateTime d1) ||
			!DateTime.TryParse(Convert.ToString(dt2), out DateTime d2))
				return 0;

			// Convert.ToInt32 rounds halves to even: 90 minutes is 1.5 hours and gives 2, and 150
			// minutes is 2.5 hours and also gives 2.
			return Convert.ToInt32((d2 - d1).TotalHours);
		}
		catch (Exception)
		{ throw; }
	}

	public static int DateDiffMinute(object dt1, object dt2)
	{
		try
		{

			if (!DateTime.TryParse(Convert.ToString(dt1), out DateTime d1) ||
			!DateTime.TryParse(Convert.ToString(dt2), out DateTime d2))
				return 0;

			// The cast truncates toward zero, so 119 seconds counts as 1 minute.
			return (int)(d2 - d1).TotalMinutes;
		}
		catch (Exception)
		{ throw; }
	}

	public static int DateDiffMonth(object dt1, object dt2)
	{
		try
		{
			if (!DateTime.TryParse(Convert.ToString(dt1), out DateTime d1) ||
			!DateTime.TryParse(Convert.ToString(dt2), out DateTime d2))
				return 0;

			// Days are ignored, so the last day of one month to the first of the next gives 1, and
			// December to January of the next year gives 12 + 1 - 12 = 1.
			return ((d2.Year - d1.Year) * 12) + d2.Month - d1.Month;
		}
		catch (Exception)
		{ throw; }
	}

	public static int DateDiffYear(object dt1, object dt2)
	{
		if (!DateTime.TryParse(Convert.ToString(dt1), out DateTime d1) ||
			!DateTime.TryParse(Convert.ToString(dt2), out DateTime d2))
			return 0;

		// Only the year numbers are subtracted, so two dates a day apart across New Year give 1.
		return d2.Year - d1.Year;
	}

	public static int CurrentHour()
	{
		try
		{
			DateTime dt1 = DateTime.Now;
			return dt1.Hour;
		}
		catch (Exception)
		{ throw; }
	}

	public static int CurrentMinute()
	{
		try
		{
			DateTime dt1 = DateTime.Now;
			return dt1.Minute;
		}
		catch (Exception)
		{ throw; }
	}

	public static DateTime CurrentDay()
	{
		try
		{
			DateTime dt1 = DateTime.Now;
			return dt1.Date;
		}
		catch (Exception)
		{ throw; }
	}

	public static DateTime CurrentDate()
	{
		try
		{
			return DateTime.Now;
		}
		catch (Exception)
		{ throw; }
	}

	public static string CurrentDateShort()
	{
		try
		{
			DateTime dt1 = DateTime.Now;
			dt1 = dt1.Date;
			return dt1.ToShortDateString();
		}
		catch (Exception)
		{ throw; }
	}

	public static string CurrentDateLong()
	{
		try
		{
			DateTime dt1 = DateTime.Now;
			dt1 = dt1.Date;
			return dt1.ToLongDateString();
		}
		catch (Exception)
		{ throw; }
	}

	public static int CurrentMonth()
	{
		try
		{
			DateTime dt1 = DateTime.Now;
			return dt1.Month;
		}
		catch (Exception)
		{ throw; }
	}

	public static int CurrentYear()
	{
		try
		{
			DateTime dt1 = DateTime.Now;
			return dt1.Year;
		}
		catch (Exception)
		{ throw; }
	}

	// Date adding
	public static DateTime AddDays(object dt, int val)
	{
		try
		{
			// A value that is not a date gives DateTime.MinValue; a negative val moves back in
			// time.
			if (!Information.IsDate(dt))
				return DateTime.MinValue;
			else
				return Convert.ToDateTime(dt).AddDays((double)val);
		}
		catch (Exception)
		{ throw; }
	}

	public static DateTime AddHours(object dt, int val)
	{
		try
		{

			if (!Information.IsDate(dt))
				return DateTime.MinValue;
			else
				return Convert.ToDateTime(dt).AddHours(val);
		}
		catch (Exception)
		{ throw; }
	}

	public static DateTime AddMonths(object dt, int val)
	{
		try
		{
			if (!Information.IsDate(dt))
				return DateTime.MinValue;
			else
				return Convert.ToDateTime(dt).AddMonths(val);
		}
		catch (Exception)
		{ throw; }
	}

	public static DateTime AddMinutes(object dt, int val)
	{
		try
		{
			if (!Information.IsDate(dt))
				return DateTime.MinValue;
			else
				return Convert.ToDateTime(dt).AddMinutes(val);
		}
		catch (Exception)
		{ throw; }
	}

	public static DateTime AddYears(object dt, int val)
	{
		try
		{
			if (!Information.IsDate(dt))
				return DateTime.MinValue;
			else
				return Convert.ToDateTime(dt).AddYears(val);
		}
		catch (Exception)
		{ throw; }
	}

	// Math functions
	public static decimal Ceiling(object value)
	{
		if (value == null)
			return decimal.Zero;
		// The work is done in decimal: Ceiling(-2.1) is -2, while Floor(-2.1) is -3.
		return Math.Ceiling(Convert.ToDecimal(value));
	}

	public static decimal Floor(object value)
	{
		if (value == null)
			return Convert.ToDecimal(0);
		return Math.Floor(Convert.ToDecimal(value));
	}
	public static double Round(object value)
	{
		return Round(value, 0);
	}
	public static double Round(object value, int precision)
	{
		if (value == null)
			return 0;
		// Math.Round rounds halves to even by default, so Round(2.5) gives 2 and Round(3.5) gives
		// 4; precision is the number of decimal places kept.
		return Math.Round(Convert.ToDouble(value), precision);
	}
	public static double Absolute(object value1)
	{
		if (value1 == null)
			return 0d;
		return Math.Abs(Convert.ToDouble(value1));
	}
	public static double Maximum(object value1, object value2)
	{
		// Null counts as 0, so Maximum(null, -3) returns 0.
		return Math.Max(value1 == null ? 0d : Convert.ToDouble(value1), value2 == null ? 0d : Convert.ToDouble(value2));
	}
	public static double Minimum(object value1, object value2)
	{
		return Math.Min(value1 == null ? 0d : Convert.ToDouble(value1), value2 == null ? 0d : Convert.ToDouble(value2));
	}

	public static string ConvertToString(object value1)
	{
		try
		{
			if (value1 == null)
				return string.Empty;
			return (value1.ToString());
		}
		catch (Exception)
		{ throw; }
	}
	public static DateTime ConvertToDate(object value1)
	{
		try
		{
			if (value1 == null)
				return DateTime.MinValue;
			if (Information.IsDate(value1))
				return Convert.ToDateTime(value1);
			// new DateTime() equals DateTime.MinValue, so null and non-date input return the same
			// value.
			return new DateTime();
		}
		catch (Exception)
		{ throw; }
	}
	public static int ConvertToNumber(object value1)
	{
		try
		{
			if (value1 == null)
				return 0;
			// Digits, a leading minus and one separator are extracted first, so "Qty: 42" gives
			// 42; the stripped text must still parse as a whole number, and any exception from
			// Convert.ToInt32 reaches the caller.
			return Convert.ToInt32(Gallanex.AI.Common.HelpersStrings.StripNonNumeric(value1.ToString()));
		}
		catch (Exception)
		{ throw; }
	}
	public static decimal ConvertToDecimal(object value1)
	{
		try
		{
			if (value1 == null)
				return decimal.Zero;
			// The culture-aware parse comes first so that group separators and the culture's
			// decimal mark are read as such; only text it rejects, such as "12.5 kg", is stripped
			// and converted again.
			if (decimal.TryParse(value1.ToString(), NumberStyles.Number, CultureInfo.CurrentCulture, out decimal parsedValue))
				return parsedValue;
			return Convert.ToDecimal(Gallanex.AI.Common.HelpersStrings.StripNonNumeric(value1.ToString()));
		}
		catch (Exception)
		{ throw; }
	}

	public static string ToProper(object value1)
	{
		try
		{
			if (value1 == null)
				return string.Empty;
			// ToTitleCase capitalises each word's first letter and lowercases the rest but leaves
			// all-capital words alone, so "john SMITH" becomes "John SMITH".
			return Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(value1.ToString());
		}
		catch (Exception)
		{ throw; }
	}

	public static string Join(object value1, object value2)
	{
		try
		{
			if (value1 == null)
				value1 = string.Empty;
			if (value2 == null)
				value2 = string.Empty;
			// A space is inserted only after a non-empty first value: Join(null, "b") gives "b",
			// and Join("a", null) gives "a ".
			return (value1.ToString() + ((value1.ToString().Length > 0) ? " " : "") + value2.ToString());
		}
		catch (Exception)
		{ throw; }
	}
}
