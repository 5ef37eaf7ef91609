// Stands in for the design-time helper of the Janus Schedule: its designer dialog and About box.
using System.Windows.Forms;
using Janus.Windows.Common.Design;

namespace Janus.Windows.Schedule.Design
{
    public static class DesignHelper
    {
        public static void ShowAboutBox(Schedule control)
        {
            PropertiesDialog.ShowAbout(control);
        }

        public static DialogResult ShowScheduleDesigner(Schedule schedule)
        {
            return PropertiesDialog.Show("Schedule Designer", schedule);
        }
    }
}
