// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.AddObjectFormOptions (outside code that can't be had): the size of the add-object form, kept as set
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class AddObjectFormOptions
    {
        public int Height { get; set; }
        public int Width { get; set; }
        public System.Drawing.Size MinimumSize { get; set; }
        public bool ShowProcedures { get; set; } = true;
    }
}
