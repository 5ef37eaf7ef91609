// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.Link (outside code that can't be had): a join between two data sources
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class Link
    {
        public LinkSideType LeftType { get; set; }
        public LinkSideType RightType { get; set; }
        public SQLExpressionItem LinkExpression { get; } = new SQLExpressionItem();
    }
}
