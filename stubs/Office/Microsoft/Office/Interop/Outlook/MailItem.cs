// Stands in for Microsoft.Office.Interop.Outlook.MailItem: a draft message; Display shows it in a plain window.
using System.Windows.Forms;

namespace Microsoft.Office.Interop.Outlook
{
    public class MailItem
    {
        public string To { get; set; }
        public string CC { get; set; }
        public string Subject { get; set; }
        public string Body { get; set; }
        public OlBodyFormat BodyFormat { get; set; }
        public string BCC { get; set; }
        public string HTMLBody { get; set; }
        /// <summary>The address of the one who sent the message (a received one).</summary>
        public string SenderEmailAddress { get; set; }
        public Attachments Attachments { get; } = new Attachments();

        /// <summary>True once Send was called.</summary>
        public bool Sent { get; private set; }

        /// <summary>The messages sent through the stand-in, in order (there is no mail server behind it).</summary>
        public static System.Collections.Generic.List<MailItem> SentItems { get; } = new System.Collections.Generic.List<MailItem>();

        public void Send()
        {
            Sent = true;
            lock (SentItems) SentItems.Add(this);
        }

        /// <summary>Saves the message to the file (the stand-in writes its sender, addressees, subject and body as text,
        /// whatever the format asked).</summary>
        public void SaveAs(string Path, object Type = null)
        {
            System.IO.File.WriteAllText(Path, "From: " + SenderEmailAddress + "\r\nTo: " + To + "\r\nCC: " + CC + "\r\nSubject: " + Subject + "\r\n\r\n" + Body);
        }

        public void Display()
        {
            var form = new Form { Text = Subject, Width = 600, Height = 400 };
            var text = new TextBox { Multiline = true, ReadOnly = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Both };
            text.Text = "To: " + To + "\r\nCC: " + CC + "\r\nSubject: " + Subject + "\r\n\r\n" + Body;
            form.Controls.Add(text);
            form.Show();
        }
    }
}
