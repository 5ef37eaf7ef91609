// Part of the Visual Studio host example: a control on a command bar (CommandBarControl, CommandBarPopup): a button that runs a command, or a popup that opens its own bar.
using Microsoft.VisualStudio.CommandBars;

namespace VsAddinHost
{
    public class HostCommandBarControl
    {
        private readonly HostCommandBar owner;
        private readonly HostCommandBar popupBar;

        public HostCommandBarControl(MsoControlType type, HostCommandBar owner)
        {
            Type = type;
            this.owner = owner;
            Visible = true;
            if (type == MsoControlType.msoControlPopup)
                popupBar = new HostCommandBar(string.Empty);
        }

        public MsoControlType Type { get; private set; }
        public string Caption { get; set; }
        public bool Visible { get; set; }
        public HostCommand Command { get; set; }
        public HostCommandBar PopupBar { get { return popupBar; } }

        /// <summary>1-based place on its bar.</summary>
        public int Index
        {
            get { return owner.Items.IndexOf(this) + 1; }
        }

        public CommandBar CommandBar
        {
            get { return Facade.As<CommandBar>(popupBar); }
        }
    }
}
