// Part of the Janus command-bar stand-in: the XML layout file that UICommandManager.SaveLayoutFile
// writes and LoadLayoutFile reads back (one element per command, its key and text).
using System.IO;
using System.Xml.Linq;

namespace Janus.Windows.UI.CommandBars
{
    internal static class UICommandLayoutFile
    {
        internal static void Save(UICommandCollection commands, Stream stream)
        {
            XElement root = new XElement("UICommandManager");
            foreach (UICommand command in commands)
                root.Add(new XElement("Command", new XAttribute("Key", command.Key ?? ""), new XAttribute("Text", command.Text ?? "")));
            new XDocument(root).Save(stream);
        }

        /// <summary>Replaces the commands with the file's; a file that is no layout throws (XmlException).</summary>
        internal static void Load(UICommandCollection commands, Stream stream)
        {
            XDocument doc = XDocument.Load(stream);
            if (doc.Root == null || doc.Root.Name != "UICommandManager")
                throw new InvalidDataException("Not a command layout file.");
            commands.Clear();
            foreach (XElement e in doc.Root.Elements("Command"))
                commands.Add(new UICommand((string)e.Attribute("Key"), (string)e.Attribute("Text")));
        }
    }
}
