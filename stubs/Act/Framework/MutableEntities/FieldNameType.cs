// Stands in for Act.Framework.MutableEntities.FieldNameType: which of a field's names a look-up by
// name gives (the callers pass 0 and 2 with real names, TBL_X.COLUMN).
namespace Act.Framework.MutableEntities
{
    public enum FieldNameType
    {
        RealName = 0,
        DisplayName = 1,
        QualifiedRealName = 2
    }
}
