// Stands in for Janus.Windows.TimeLine.TimeLineLayout: a named saved layout of a time line (its text and the
// list it was made for), one of which is the current one.
namespace Janus.Windows.TimeLine
{
    public class TimeLineLayout
    {
        public string Key { get; set; } = "";
        public string DataMember { get; set; } = "";
        public string LayoutString { get; set; } = "";
        public bool IsCurrentLayout { get; set; }
    }
}
