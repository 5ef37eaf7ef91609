// Stands in for Act.Framework.Lookups.ValueEnum (outside code that can't be had): special values a lookup criterion can compare with.
namespace Act.Framework.Lookups
{
    public enum ValueEnum
    {
        Null, StringValue, EmptyString, Value,
        /// <summary>ACT!'s name of the blank value (pfMatches with it finds the empty fields).</summary>
        pfBlank = EmptyString,
        /// <summary>No value: the criterion's operator (IsBlank, IsNotBlank) needs none.</summary>
        NotApplicable,
        /// <summary>The short name of NotApplicable.</summary>
        NA = NotApplicable
    }
}
