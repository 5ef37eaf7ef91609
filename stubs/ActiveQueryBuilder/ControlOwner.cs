// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.ControlOwner (outside code that can't be had): the owner of the query builder's parts.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class ControlOwner
    {
        public SQLContext SQLContext { get; } = new SQLContext();

        /// <summary>The SQL of this part of the query.</summary>
        public virtual string GetResultSQL(object options) { return SQL ?? ""; }

        /// <summary>The SQL text of the part, as set.</summary>
        public string SQL { get; set; }

        public string Caption { get; set; }
    }
}
