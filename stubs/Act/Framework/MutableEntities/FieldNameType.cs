// Stands in for Act.Framework.MutableEntities.FieldNameType: which of a field's names a look-up by
// name gives (the callers pass 0 and 2 with real names, TBL_X.COLUMN).
namespace Act.Framework.MutableEntities
{
    public enum FieldNameType
    {
        RealName = 0,
        DisplayName = 1,
        QualifiedRealName = 2,
        /// <summary>The column name (TBL_X.COLUMN), looked up as a real name.</summary>
        ColumnName = 3,
        /// <summary>The column name of the database's views (OPPORTUNITY_NAME), looked up as a real name.</summary>
        ViewName = 4
    }
}
