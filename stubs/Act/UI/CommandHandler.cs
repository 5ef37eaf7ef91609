// Stand-in for Act.UI.CommandHandler: the handler of a command (a menu item's URN), given the URN.
namespace Act.UI
{
    public delegate void CommandHandler(string command);
}
