// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStructureTreeOptions (outside code that can't be had): the look of the query structure tree, kept as set
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class QueryStructureTreeOptions
    {
        public System.Drawing.Color BackColor { get; set; }
        public int FieldImageIndex { get; set; }
        public int FieldsImageIndex { get; set; }
        public string FieldsNodeText { get; set; }
        public int FromImageIndex { get; set; }
        public string FromNodeText { get; set; }
        public int FromObjImageIndex { get; set; }
        public System.Windows.Forms.ImageList ImageList { get; set; }
        public int QueriesImageIndex { get; set; }
        public bool TreeVisible { get; set; }
        public string UnionsNodeText { get; set; }
    }
}
