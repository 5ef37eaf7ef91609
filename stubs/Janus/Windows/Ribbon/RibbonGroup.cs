// Stands in for Janus.Windows.Ribbon.RibbonGroup (outside code that can't be had): the type that the project's declarations name.
// A captioned group of commands on a ribbon tab; the designer highlights it while the mouse is over it.
using System.ComponentModel;

namespace Janus.Windows.Ribbon
{
    [Designer("Janus.Windows.Ribbon.Design.RibbonGroupDesigner, Janus.Windows.Ribbon.Design")]
    public class RibbonGroup : CommandBase, ISupportsDesignerMouse
    {
        private readonly RibbonItemCollection<CommandBase> commands;
        private bool designerMouseIn;

        public RibbonGroup()
        {
            commands = new RibbonItemCollection<CommandBase>(this);
        }

        private readonly Janus.Windows.Common.SuperTipSettings dialogButtonSuperTipSettings = new Janus.Windows.Common.SuperTipSettings();

        /// <summary>The tip of the group's dialog button.</summary>
        public Janus.Windows.Common.SuperTipSettings DialogButtonSuperTipSettings
        {
            get { return dialogButtonSuperTipSettings; }
        }

        public RibbonItemCollection<CommandBase> Commands
        {
            get { return commands; }
        }

        internal override RibbonItemCollection<CommandBase> ChildCommands
        {
            get { return commands; }
        }

        [Browsable(false)]
        public bool DesignerMouseIn
        {
            get { return designerMouseIn; }
            set
            {
                designerMouseIn = value;
                Design.DesignHelper.Relayout(this);
            }
        }
    }
}
