// Stands in for Janus.Windows.Ribbon.RibbonStatusBar (outside code that can't be had): the type that the project's declarations name.
// A status bar at the foot of the form: its commands laid left to right, each as wide as its text; the
// bar is the one panel the designer highlights while the mouse is over it.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Ribbon.Design;

namespace Janus.Windows.Ribbon
{
    [Designer("Janus.Windows.Ribbon.Design.StatusBarDesigner, Janus.Windows.Ribbon.Design")]
    public class RibbonStatusBar : System.Windows.Forms.Control, ISupportsDesignerMouse
    {
        private readonly RibbonItemCollection<CommandBase> commands;
        private bool designerMouseIn;
        internal object designer;
        internal bool designerMouse;
        internal bool designerItemPressed;

        internal event EventHandler LayoutComplete;

        private readonly Janus.Windows.Common.JanusSuperTip superTipComponent = new Janus.Windows.Common.JanusSuperTip();

        /// <summary>The component that shows the commands' super tips.</summary>
        public Janus.Windows.Common.JanusSuperTip SuperTipComponent
        {
            get { return superTipComponent; }
        }

        public RibbonStatusBar()
        {
            commands = new RibbonItemCollection<CommandBase>(this);
            Dock = DockStyle.Bottom;
            Height = 23;
        }

        public RibbonItemCollection<CommandBase> Commands
        {
            get { return commands; }
        }

        [Browsable(false)]
        public bool DesignerMouseIn
        {
            get { return designerMouseIn; }
            set { designerMouseIn = value; Invalidate(); }
        }

        /// <summary>Gives each visible command its place, left to right over the bar's height.</summary>
        internal void ArrangeItems()
        {
            DesignHelper.ClearBounds(commands);
            int x = 2;
            foreach (CommandBase command in commands)
            {
                if (!command.Visible)
                    continue;
                int width = command is SeparatorCommand ? 6 : Math.Max(24, TextRenderer.MeasureText(command.Text, Font).Width + 12);
                command.bounds = new Rectangle(x, 1, width, Math.Max(0, ClientSize.Height - 2));
                x += width + 2;
            }
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            ArrangeItems();
            if (LayoutComplete != null)
                LayoutComplete(this, EventArgs.Empty);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            designerItemPressed = designerMouse && DesignHelper.GetCommandAt(this, e.Location) != null;
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            designerItemPressed = false;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            ArrangeItems();
            if (designerMouseIn)
                e.Graphics.DrawRectangle(SystemPens.Highlight, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1);
            foreach (CommandBase command in commands)
            {
                if (!command.bounds.IsEmpty)
                    TextRenderer.DrawText(e.Graphics, command.Text, Font, command.bounds, ForeColor);
            }
        }
    }
}
