// Stands in for Microsoft.Office.Interop.Outlook.AppointmentItem (outside code that can't be had): a calendar item (an appointment or, with MeetingStatus olMeeting, a meeting request): what the code sets, shown on Display, kept on Save/Send.
namespace Microsoft.Office.Interop.Outlook
{
    public class AppointmentItem
    {
        public string Subject { get; set; }
        public string Location { get; set; }
        public string Body { get; set; }
        public System.DateTime Start { get; set; }
        public System.DateTime End { get; set; }
        public OlBusyStatus BusyStatus { get; set; } = OlBusyStatus.olBusy;
        public OlImportance Importance { get; set; } = OlImportance.olImportanceNormal;
        public bool ReminderSet { get; set; }
        public int ReminderMinutesBeforeStart { get; set; } = 15;
        public OlMeetingStatus MeetingStatus { get; set; }
        public Recipients Recipients { get; } = new Recipients();

        /// <summary>The calendar items saved or sent through the stand-in, in order.</summary>
        public static System.Collections.Generic.List<AppointmentItem> SavedItems { get; } = new System.Collections.Generic.List<AppointmentItem>();

        public void Save() { lock (SavedItems) if (!SavedItems.Contains(this)) SavedItems.Add(this); }
        public void Send() { Save(); }

        /// <summary>Shows the item in a window (modal when asked).</summary>
        public void Display(object modal)
        {
            var form = new System.Windows.Forms.Form { Text = Subject, Width = 600, Height = 400 };
            var text = new System.Windows.Forms.TextBox { Multiline = true, ReadOnly = true, Dock = System.Windows.Forms.DockStyle.Fill, ScrollBars = System.Windows.Forms.ScrollBars.Both };
            var to = new System.Collections.Generic.List<string>();
            foreach (Recipient r in Recipients) to.Add(r.Name);
            text.Text = "To: " + string.Join("; ", to) + "\r\nSubject: " + Subject + "\r\nWhere: " + Location + "\r\nWhen: " + Start + " - " + End + "\r\n\r\n" + Body;
            form.Controls.Add(text);
            if (modal is bool && (bool)modal) form.ShowDialog(); else form.Show();
        }
    }
}
