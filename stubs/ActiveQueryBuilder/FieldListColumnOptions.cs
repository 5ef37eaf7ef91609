// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.FieldListColumnOptions (outside code that can't be had): the look of a column of a diagram object field list, kept as set
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class FieldListColumnOptions
    {
        public System.Drawing.Color Color { get; set; }
        public System.Drawing.Color PKColor { get; set; }
        public bool Visible { get; set; }
        public int Width { get; set; }
        public int Margin { get; set; }
        public System.Drawing.Image PKIcon { get; set; }
    }
}
