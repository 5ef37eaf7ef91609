// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.QueryTabs (outside code that can't be had): the tabs of a query builder, one per query
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class QueryTabs : System.Windows.Forms.TabControl
    {
        /// <summary>The look of the tabs (the tab control's appearance).</summary>
        public System.Windows.Forms.TabAppearance TabsAppearance
        {
            get { return Appearance; }
            set { Appearance = value; }
        }
    }
}
