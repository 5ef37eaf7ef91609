// Stands in for Act.Framework.MutableEntities.ACTFieldType (outside code that can't be had): the kind of
// data a field of a changeable record holds, as the callers compare it with a field descriptor's
// ACTFieldType (Select Case). Each member has the value of the stand-in's FieldDataType of that kind,
// so a field's data type matches the member of its kind. Only the members the project's code uses.
using Act.Framework.Database;

namespace Act.Framework.MutableEntities
{
    public enum ACTFieldType
    {
        None = FieldDataType.None,
        Char = FieldDataType.Character,
        Memo = FieldDataType.Memo,
        AutoAllocatedID = FieldDataType.AutoNumber,
        AutoAllocatedIDNumber = FieldDataType.AutoIncrement,
        Email = FieldDataType.Email,
        URL = FieldDataType.URL,
        Phone = FieldDataType.Phone,
        Number = FieldDataType.Number,
        Currency = FieldDataType.Currency,
        Numeric = FieldDataType.Decimal,
        AnnualEvent = FieldDataType.AnnualEvent,
        Date = FieldDataType.Date,
        DateTime = FieldDataType.DateTime,
        Time = FieldDataType.Time,
        YesNo = FieldDataType.YesNo,
        CalculatedNumber = FieldDataType.Calculated,
        CalculatedNumeric = FieldDataType.CalculatedDecimal
    }
}
