// Stands in for Janus.Windows.Ribbon.ButtonCommand (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Ribbon
{
    public class ButtonCommand : CommandBase
    {
        /// <summary>The icon of the command drawn large (the large image list's image where none is set).</summary>
        public System.Drawing.Icon LargeIcon { get; set; }
    }
}
