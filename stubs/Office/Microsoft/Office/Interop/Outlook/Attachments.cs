// Stands in for Microsoft.Office.Interop.Outlook.Attachments: the files attached to a message.
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Outlook
{
    public class Attachments : IEnumerable
    {
        private readonly List<Attachment> items = new List<Attachment>();

        public int Count { get { return items.Count; } }

        /// <summary>Outlook counts from 1.</summary>
        public Attachment this[int index] { get { return items[index - 1]; } }

        /// <summary>Attaches the file at Source (a path).</summary>
        public Attachment Add(object Source, object Type = null, object Position = null, object DisplayName = null)
        {
            var path = System.Convert.ToString(Source);
            var a = new Attachment(path, DisplayName == null ? System.IO.Path.GetFileName(path) : System.Convert.ToString(DisplayName));
            items.Add(a);
            return a;
        }

        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }
}
