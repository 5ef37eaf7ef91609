// Part of the Janus button-bar stand-in: the XML layout file that ButtonBar.SaveLayoutFile writes and
// LoadLayoutFile reads back (the groups and their items, key and text).
using System.IO;
using System.Xml.Linq;

namespace Janus.Windows.ButtonBar
{
    internal static class ButtonBarLayoutFile
    {
        internal static void Save(ButtonBar bar, Stream stream)
        {
            XElement root = new XElement("ButtonBar");
            foreach (ButtonBarGroup group in bar.Groups)
            {
                XElement g = new XElement("Group", new XAttribute("Key", group.Key ?? ""), new XAttribute("Text", group.Text ?? ""),
                    new XAttribute("Selected", group == bar.SelectedGroup));
                foreach (ButtonBarItem item in group.Items)
                    g.Add(new XElement("Item", new XAttribute("Key", item.Key ?? ""), new XAttribute("Text", item.Text ?? "")));
                root.Add(g);
            }
            new XDocument(root).Save(stream);
        }

        /// <summary>Replaces the groups with the file's; a file that is no layout throws.</summary>
        internal static void Load(ButtonBar bar, Stream stream)
        {
            XDocument doc = XDocument.Load(stream);
            if (doc.Root == null || doc.Root.Name != "ButtonBar")
                throw new InvalidDataException("Not a button bar layout file.");
            bar.Groups.Clear();
            ButtonBarGroup selected = null;
            foreach (XElement g in doc.Root.Elements("Group"))
            {
                ButtonBarGroup group = new ButtonBarGroup((string)g.Attribute("Text"));
                group.Key = (string)g.Attribute("Key");
                foreach (XElement i in g.Elements("Item"))
                {
                    ButtonBarItem item = new ButtonBarItem((string)i.Attribute("Text"));
                    item.Key = (string)i.Attribute("Key");
                    group.Items.Add(item);
                }
                bar.Groups.Add(group);
                if ((bool?)g.Attribute("Selected") == true)
                    selected = group;
            }
            bar.SelectedGroup = selected;
        }
    }
}
