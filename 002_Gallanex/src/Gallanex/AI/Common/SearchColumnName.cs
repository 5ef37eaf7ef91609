namespace Gallanex.AI.Common
{
    /// <summary>
    /// Column-name parts of the ACT! tables: a table's key column is its name followed by ID (CONTACTID,
    /// COMPANYID, as ImpactMetadataProvider's join rules name them). Written from its callers: no folder holds it.
    /// </summary>
    public static class SearchColumnName
    {
        public const string ID = "ID";
    }
}
