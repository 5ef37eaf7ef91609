// Stands in for DevExpress.XtraReports.UI.GroupFooterBand (outside code that can't be had): the band after a group of rows.
namespace DevExpress.XtraReports.UI
{
    public class GroupFooterBand : Band
    {
        /// <summary>The nesting level of the group it closes (0: outermost).</summary>
        public int Level { get; set; }
    }
}
