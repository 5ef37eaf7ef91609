// Stands in for the design-time helper of the Janus TimeLine: its designer dialog and About box.
using System.Windows.Forms;
using Janus.Windows.Common.Design;

namespace Janus.Windows.TimeLine.Design
{
    public static class DesignHelper
    {
        public static void ShowAboutBox(TimeLine control)
        {
            PropertiesDialog.ShowAbout(control);
        }

        public static DialogResult ShowTimeLineDesigner(TimeLine timeLine)
        {
            return PropertiesDialog.Show("TimeLine Designer", timeLine);
        }
    }
}
