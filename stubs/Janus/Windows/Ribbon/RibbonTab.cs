// Stands in for Janus.Windows.Ribbon.RibbonTab (outside code that can't be had): the type that the project's declarations name.
// A tab of the ribbon: its text, its groups, and the bounds the ribbon's tab strip gives it.
using System;
using System.ComponentModel;
using System.Drawing;
using Janus.Windows.Ribbon.Design;

namespace Janus.Windows.Ribbon
{
    [DesignTimeVisible(false), ToolboxItem(false)]
    [Designer("Janus.Windows.Ribbon.Design.RibbonTabDesigner, Janus.Windows.Ribbon.Design")]
    public class RibbonTab : Component, ICloneable
    {
        private readonly RibbonItemCollection<RibbonGroup> groups;
        private string text = "";
        internal Component owner;
        internal Rectangle bounds { get; set; }

        public RibbonTab()
        {
            groups = new RibbonItemCollection<RibbonGroup>(this);
        }

        public string Key { get; set; }

        public string Name { get; set; }

        public string Text
        {
            get { return text; }
            set
            {
                text = value ?? "";
                DesignHelper.Relayout(this);
            }
        }

        public RibbonItemCollection<RibbonGroup> Groups
        {
            get { return groups; }
        }

        /// <summary>The tab's place in its ribbon's Tabs; -1 while it is in none.</summary>
        [Browsable(false)]
        public int Index
        {
            get
            {
                Ribbon ribbon = owner as Ribbon;
                return ribbon == null ? -1 : ribbon.Tabs.IndexOf(this);
            }
        }

        /// <summary>The tab's header in the ribbon's tab strip, in the ribbon's client coordinates.</summary>
        [Browsable(false)]
        public Rectangle Bounds
        {
            get
            {
                DesignHelper.Arrange(this);
                return bounds;
            }
        }

        /// <summary>A new tab with the same text and copies of the groups, in no ribbon yet.</summary>
        public virtual object Clone()
        {
            RibbonTab clone = (RibbonTab)Activator.CreateInstance(GetType());
            clone.text = text;
            foreach (RibbonGroup group in groups)
                clone.Groups.Add((RibbonGroup)group.Clone());
            return clone;
        }
    }
}
