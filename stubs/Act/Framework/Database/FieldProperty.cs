// Stands in for Act.Framework.Database.FieldProperty (outside code that can't be had): the keys of a field's
// attributes (FieldDescriptor.Attributes); the names are those the project's callers use.
namespace Act.Framework.Database
{
    public enum FieldProperty
    {
        Length = 0,
        DefaultValue = 1,
        DecimalPrecision = 2,
        Precision = 3,
        Mask = 4,
        Format = 5,
        String = 6,
        PickList = 7,
        PickListAttr = 8,
        PickListAttribute = 9,
        PickListValues = 10,
        PickListType = 11,
        DropListAttributes = 12,
        Focus = 13,
        GotFocus = 14,
        LostFocus = 15,
        Change = 16,
        ChangeTrigger = 17,
        Trigger = 18,
        TriggerDefaultValue = 19
    }
}
