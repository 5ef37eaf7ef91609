// Stands in for Act.Framework.RecordType: the kind of record a field belongs to. An enumeration, as the
// callers use it (RecordType.Contact, CType(1, RecordType) for companies); the members are the names the
// project's code uses.
namespace Act.Framework
{
    public enum RecordType
    {
        Contact = 0,
        Company = 1,
        Group = 2,
        Opportunity = 3,
        OpportunityProducts,
        Main,
        Entity,
        CustomEntityRecord,
        ContactManagement,
        Groups,
        Opportunity_Product,
        ID,
        CustomEntity,
        SDA,
        Party,
        MutableEntity,
        SubEntity
    }
}
