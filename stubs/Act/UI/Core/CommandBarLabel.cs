// Stands in for Act.UI.Core.CommandBarLabel (outside code that can't be had): a label of a command bar (the
// view bar's title): its text and image, shown by the main window as its other items are.
namespace Act.UI.Core
{
    public class CommandBarLabel : CommandBarControl
    {
        public CommandBarLabel(string text, string urn) : base(text, urn) { }

        /// <summary>The label's image (its small image).</summary>
        public System.Drawing.Image Image { get { return SmallImage; } set { SmallImage = value; } }
    }
}
