// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.FieldListOptions (outside code that can't be had): the look of the diagram objects field lists, kept as set
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class FieldListOptions
    {
        public CollapseExpandButtonLocation CollapseExpandButtonLocation { get; set; }
        public int DefaultFieldListWidth { get; set; }
        public bool HideAsteriskItem { get; set; }
        public FieldListSortType SortType { get; set; }
        public FieldListColumnOptions DescriptionColumnOptions { get; } = new FieldListColumnOptions();
        public FieldListColumnOptions MarkColumnOptions { get; } = new FieldListColumnOptions();
        public FieldListColumnOptions NameColumnOptions { get; } = new FieldListColumnOptions();
        public FieldListColumnOptions TypeColumnOptions { get; } = new FieldListColumnOptions();
    }
}
