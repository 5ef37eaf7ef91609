// Stand-in for Act.UI.Core.CommandBar: a named menu or command bar of the main window.
namespace Act.UI.Core
{
    public class CommandBar
    {
        public string Name { get; private set; }
        public CommandBarControlCollection ControlCollection { get; private set; }

        internal CommandBar(string name) { Name = name; ControlCollection = new CommandBarControlCollection(); }

        private bool isVisible = true;

        /// <summary>Whether the main window shows this bar (it shows every change at once).</summary>
        public bool IsVisible { get { return isVisible; } set { isVisible = value; CommandBarControl.Changed(); } }
    }
}
