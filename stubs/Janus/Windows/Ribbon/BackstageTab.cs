// Stands in for Janus.Windows.Ribbon.BackstageTab: a page of the backstage menu, listed in its bar.
namespace Janus.Windows.Ribbon
{
    public class BackstageTab : CommandBase
    {
    }
}
