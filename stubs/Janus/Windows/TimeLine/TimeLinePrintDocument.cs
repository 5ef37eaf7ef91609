// Stands in for Janus.Windows.TimeLine.TimeLinePrintDocument (outside code that can't be had): the
// print document of a time line.
namespace Janus.Windows.TimeLine
{
    public class TimeLinePrintDocument : System.Drawing.Printing.PrintDocument
    {
        public TimeLine TimeLine { get; set; }
    }
}
