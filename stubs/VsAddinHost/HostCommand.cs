// Part of the Visual Studio host example: a named command (EnvDTE.Command) that an add-in adds; AddControl puts a button for it on a command bar.
using Microsoft.VisualStudio.CommandBars;

namespace VsAddinHost
{
    public class HostCommand
    {
        public HostCommand(string name, string buttonText, string tooltip)
        {
            Name = name;
            ButtonText = buttonText;
            Tooltip = tooltip;
        }

        public string Name { get; private set; }
        public string ButtonText { get; private set; }
        public string Tooltip { get; private set; }

        public object AddControl(object Owner, int Position)
        {
            var bar = (HostCommandBar)Facade.TargetOf(Owner);
            var button = new HostCommandBarControl(MsoControlType.msoControlButton, bar) { Caption = ButtonText, Command = this };
            bar.Insert(button, Position);
            return Facade.As<CommandBarControl>(button);
        }
    }
}
