// Stands in for DevExpress.XtraReports.UI.GroupHeaderBand (outside code that can't be had): a band that starts each group of rows.
namespace DevExpress.XtraReports.UI
{
    public class GroupHeaderBand : Band
    {
        public GroupFieldCollection GroupFields { get; } = new GroupFieldCollection();

        /// <summary>The band's nesting level among the group bands (0: outermost).</summary>
        public int Level { get; set; }
    }
}
