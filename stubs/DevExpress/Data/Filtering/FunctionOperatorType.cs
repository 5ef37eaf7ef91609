// Stands in for DevExpress.Data.Filtering.FunctionOperatorType (outside code that can't be had): the criteria
// language's functions, in the library's order (the string and math functions, then the conversions, then the
// date functions).
namespace DevExpress.Data.Filtering
{
    public enum FunctionOperatorType
    {
        None, Custom, CustomNonDeterministic, Iif, IsNull, IsNullOrEmpty,
        Trim, Len, Substring, Upper, Lower, Concat, Ascii, Char, ToStr, Replace, Reverse, Insert, CharIndex, Remove,
        Abs, Sqr, Cos, Sin, Atn, Exp, Log, Rnd, Tan, Power, Sign, Round, Ceiling, Floor, Max, Min,
        Acos, Asin, Atn2, BigMul, Cosh, Log10, Sinh, Tanh, PadLeft, PadRight, StartsWith, EndsWith, Contains,
        ToInt, ToLong, ToFloat, ToDouble, ToDecimal,
        LocalDateTimeToday, LocalDateTimeNow, GetDate, GetYear, GetMonth, GetDay, AddDays, Now, Today, UtcNow
    }
}
