// Stands in for Janus.Windows.Ribbon.CommandBase: a command of a ribbon, status bar or menu. It keeps its
// text, the owner whose collection holds it, and the bounds that the owner control's layout gives it.
using System;
using System.ComponentModel;
using System.Drawing;
using Janus.Windows.Ribbon.Design;

namespace Janus.Windows.Ribbon
{
    [DesignTimeVisible(false), ToolboxItem(false)]
    [Designer("Janus.Windows.Ribbon.Design.CommandDesigner, Janus.Windows.Ribbon.Design")]
    public class CommandBase : Component, ICloneable
    {
        private string text = "";
        private bool visible = true;
        internal Component owner;
        internal Rectangle bounds { get; set; }

        public string Text
        {
            get { return text; }
            set
            {
                text = value ?? "";
                DesignHelper.Relayout(this);
            }
        }

        public string Key { get; set; }

        public string Name { get; set; }

        public int ImageIndex { get; set; } = -1;

        public string ImageKey { get; set; }

        public int LargeImageIndex { get; set; } = -1;

        public string LargeImageKey { get; set; }

        /// <summary>The key that picks the command from the keyboard.</summary>
        public string KeyTip { get; set; }

        private readonly Janus.Windows.Common.SuperTipSettings superTipSettings = new Janus.Windows.Common.SuperTipSettings();
        public Janus.Windows.Common.SuperTipSettings SuperTipSettings { get { return superTipSettings; } }

        public System.Drawing.Image Image { get; set; }

        public bool Enabled { get; set; } = true;

        public bool Visible
        {
            get { return visible; }
            set
            {
                visible = value;
                DesignHelper.Relayout(this);
            }
        }

        /// <summary>Where the owner control's layout puts the command, in its client coordinates; empty
        /// while the command is not shown.</summary>
        [Browsable(false)]
        public Rectangle Bounds
        {
            get
            {
                DesignHelper.Arrange(this);
                return bounds;
            }
        }

        /// <summary>The commands this command holds; null for one that holds none.</summary>
        internal virtual RibbonItemCollection<CommandBase> ChildCommands
        {
            get { return null; }
        }

        /// <summary>A new command of the same type with the same text, visibility and (copied) children,
        /// owned by nothing yet.</summary>
        public virtual object Clone()
        {
            CommandBase clone = (CommandBase)Activator.CreateInstance(GetType());
            clone.text = text;
            clone.visible = visible;
            if (ChildCommands != null)
            {
                foreach (CommandBase child in ChildCommands)
                    clone.ChildCommands.Add((CommandBase)child.Clone());
            }
            return clone;
        }
    }
}
