// Stand-in for DymoSDK.Implementations.DymoLabel: a label file (XML) with its objects; setting an
// object's text writes it into the object's text elements, and the preview draws the texts.
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using DymoSDK.Interfaces;

namespace DymoSDK.Implementations
{
    public class DymoLabel : IDymoLabel
    {
        private static readonly DymoLabel instance = new DymoLabel();
        private XDocument document;
        private readonly List<LabelObject> objects = new List<LabelObject>();

        public static IDymoLabel Instance { get { return instance; } }

        public void LoadLabelFromFilePath(string path)
        {
            document = XDocument.Load(path, LoadOptions.PreserveWhitespace);
            objects.Clear();
            foreach (XElement e in document.Descendants())
                if (e.Name.LocalName.EndsWith("Object") && LabelObject.Child(e, "Name") != null)
                    objects.Add(new LabelObject(e));
        }

        public IEnumerable<ILabelObject> GetLabelObjects() { return objects.Cast<ILabelObject>().ToList(); }

        /// <summary>The text of an object: its String elements (styled text), else its Text or Data element.</summary>
        public void UpdateLabelObject(ILabelObject labelObject, string value)
        {
            LabelObject o = objects.FirstOrDefault(x => x.Name == labelObject.Name);
            if (o == null) throw new System.ArgumentException("The label has no object " + labelObject.Name, "labelObject");
            List<XElement> strings = o.Element.Descendants().Where(e => e.Name.LocalName == "String").ToList();
            if (strings.Count > 0)
            {
                strings[0].Value = value ?? string.Empty;
                foreach (XElement rest in strings.Skip(1)) rest.Value = string.Empty;
                return;
            }
            XElement text = o.Element.Descendants().FirstOrDefault(e => e.Name.LocalName == "Text" || e.Name.LocalName == "Data");
            if (text != null) text.Value = value ?? string.Empty;
            else o.Element.Add(new XElement(o.Element.Name.Namespace + "Text", value ?? string.Empty));
        }

        /// <summary>The object texts, each of its lines on a line of its own, drawn on a white label (PNG).</summary>
        public byte[] GetPreviewLabel()
        {
            List<string> lines = new List<string>();
            foreach (LabelObject o in objects)
            {
                string text = string.Concat(o.Element.Descendants().Where(e => e.Name.LocalName == "String" || e.Name.LocalName == "Text" || e.Name.LocalName == "Data").Select(e => e.Value));
                if (text.Length > 0) lines.AddRange(text.Replace("\r\n", "\n").Split('\n'));
            }
            using (Font font = new Font(FontFamily.GenericSansSerif, 10f))
            using (Bitmap bitmap = new Bitmap(400, System.Math.Max(100, 20 * lines.Count + 20)))
            {
                using (Graphics g = Graphics.FromImage(bitmap))
                {
                    g.Clear(Color.White);
                    float y = 10;
                    foreach (string line in lines)
                    {
                        g.DrawString(line, font, Brushes.Black, 10, y);
                        y += 20;
                    }
                }
                using (MemoryStream stream = new MemoryStream())
                {
                    bitmap.Save(stream, ImageFormat.Png);
                    return stream.ToArray();
                }
            }
        }
    }
}
