// Stands in for Act.Framework.Lookups.ValueEnum (outside code that can't be had): special values a lookup criterion can compare with.
namespace Act.Framework.Lookups
{
    public enum ValueEnum { Null, StringValue, EmptyString }
}
