// Part of the Janus docking stand-in: the XML layout file that UIPanelManager.SaveLayoutFile writes
// and LoadLayoutFile reads back (per panel, by Id: its dock style and auto-hide state).
using System;
using System.IO;
using System.Xml.Linq;

namespace Janus.Windows.UI.Dock
{
    internal static class UIPanelLayoutFile
    {
        internal static void Save(UIPanelCollection panels, Stream stream)
        {
            XElement root = new XElement("UIPanelManager");
            foreach (UIPanelBase panel in panels)
                root.Add(new XElement("Panel",
                    new XAttribute("Id", panel.Id),
                    new XAttribute("Text", panel.Text ?? ""),
                    new XAttribute("DockStyle", panel.DockStyle),
                    new XAttribute("AutoHide", panel.AutoHide)));
            new XDocument(root).Save(stream);
        }

        /// <summary>Applies the file's state to the panels of the same Id; a file that is no layout throws.</summary>
        internal static void Load(UIPanelCollection panels, Stream stream)
        {
            XDocument doc = XDocument.Load(stream);
            if (doc.Root == null || doc.Root.Name != "UIPanelManager")
                throw new InvalidDataException("Not a panel layout file.");
            foreach (XElement e in doc.Root.Elements("Panel"))
            {
                Guid id = (Guid)e.Attribute("Id");
                foreach (UIPanelBase panel in panels)
                {
                    if (panel.Id != id)
                        continue;
                    panel.DockStyle = (PanelDockStyle)Enum.Parse(typeof(PanelDockStyle), (string)e.Attribute("DockStyle"));
                    panel.AutoHide = (bool)e.Attribute("AutoHide");
                }
            }
        }
    }
}
