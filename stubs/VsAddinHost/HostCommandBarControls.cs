// Part of the Visual Studio host example: the controls of a command bar (CommandBarControls); Add makes a button or a popup.
using Microsoft.VisualStudio.CommandBars;

namespace VsAddinHost
{
    public class HostCommandBarControls
    {
        private readonly HostCommandBar bar;

        public HostCommandBarControls(HostCommandBar bar)
        {
            this.bar = bar;
        }

        public CommandBarControl Add(object Type, object Id, object Parameter, object Before, object Temporary)
        {
            var control = new HostCommandBarControl((MsoControlType)Type, bar);
            bar.Insert(control, Before is int ? (int)Before : 0);
            return Facade.As<CommandBarControl>(control, typeof(CommandBarPopup));
        }
    }
}
