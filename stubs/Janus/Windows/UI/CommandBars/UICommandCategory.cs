// Stands in for Janus.Windows.UI.CommandBars.UICommandCategory: a named group of commands (for customizing).
namespace Janus.Windows.UI.CommandBars
{
    public class UICommandCategory
    {
        public string CategoryName { get; set; }
    }
}
