namespace Gallanex.AI.Common
{
    /// <summary>
    /// The record kinds the AI's metadata and SQL rules name (by nameof: "CONTACT", "COMPANY", ...), as the
    /// ACT! tables are named. Written from its callers (ImpactMetadataProvider): no folder holds it.
    /// </summary>
    public enum SearchRecordType
    {
        CONTACT,
        COMPANY,
        GROUP,
        OPPORTUNITY,
        ACTIVITY,
        NOTE,
        HISTORY
    }
}
