// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataTreeOptions (outside code that can't be had): the look of the metadata tree, kept as set
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataTreeOptions
    {
        public System.Drawing.Color BackColor { get; set; }
        public int DatabaseImageIndex { get; set; }
        public System.Windows.Forms.ImageList ImageList { get; set; }
        public int ProceduresNodeImageIndex { get; set; }
        public string ProceduresNodeText { get; set; }
        public int SchemaImageIndex { get; set; }
        public ObjectsSortingType SortingType { get; set; }
        public string SynonymsNodeText { get; set; }
        public int SystemProceduresImageIndex { get; set; }
        public int SystemTablesImageIndex { get; set; }
        public int SystemViewsImageIndex { get; set; }
        public int TablesNodeImageIndex { get; set; }
        public string TablesNodeText { get; set; }
        public int TreeWidth { get; set; }
        public int UserProceduresImageIndex { get; set; }
        public int UserTablesImageIndex { get; set; }
        public int UserViewsImageIndex { get; set; }
        public int ViewsNodeImageIndex { get; set; }
        public string ViewsNodeText { get; set; }
        public bool ShowSystemViews { get; set; }
        public bool ShowUserTables { get; set; }
    }
}
