// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MSSQLSyntaxProvider (outside code that can't be had): the SQL Server dialect of the query builder.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MSSQLSyntaxProvider : System.ComponentModel.Component
    {
        public MSSQLSyntaxProvider() { }

        public MSSQLSyntaxProvider(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }
    }
}
