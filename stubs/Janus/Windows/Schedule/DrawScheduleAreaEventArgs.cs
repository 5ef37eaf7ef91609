// Stands in for Janus.Windows.Schedule.DrawScheduleAreaEventArgs (outside code that can't be had): an area of
// the schedule about to be drawn, which a handler may draw itself (Handled).
namespace Janus.Windows.Schedule
{
    public class DrawScheduleAreaEventArgs : System.EventArgs
    {
        private readonly System.Action paintBackground;

        internal DrawScheduleAreaEventArgs(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, OwnerDrawnArea area,
            System.DateTime dateTime, ScheduleAppointment appointment, object owner, System.Drawing.Font font,
            System.Drawing.Brush foreBrush, System.Action paintBackground)
        {
            Graphics = graphics;
            Bounds = bounds;
            OwnerDrawnArea = area;
            DateTime = dateTime;
            Appointment = appointment;
            Owner = owner;
            Font = font;
            ForeBrush = foreBrush;
            this.paintBackground = paintBackground;
        }

        public System.Drawing.Graphics Graphics { get; private set; }
        public System.Drawing.Rectangle Bounds { get; private set; }
        public OwnerDrawnArea OwnerDrawnArea { get; private set; }

        /// <summary>The date (and time) of the area.</summary>
        public System.DateTime DateTime { get; private set; }

        /// <summary>The appointment drawn (null for an area that is not one).</summary>
        public ScheduleAppointment Appointment { get; private set; }

        public object Owner { get; private set; }
        public System.Drawing.Font Font { get; private set; }
        public System.Drawing.Brush ForeBrush { get; private set; }

        /// <summary>True: the handler drew the area, so the schedule does not.</summary>
        public bool Handled { get; set; }

        /// <summary>Draws the area's background as the schedule would.</summary>
        public void PaintBackground() { if (paintBackground != null) paintBackground(); }
    }
}
