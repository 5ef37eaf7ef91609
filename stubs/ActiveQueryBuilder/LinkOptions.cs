// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.LinkOptions (outside code that can't be had): how links are made, kept as set
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class LinkOptions
    {
        public bool CreateLinksByIdenticalFieldNames { get; set; }
    }
}
