// Stands in for Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName (outside code that can't be had): the type that the project's declarations name.
namespace Act.Shared.ComponentModel
{
    public class LayoutToolboxItemFriendlyName : System.Attribute
    {
        public LayoutToolboxItemFriendlyName() { }

        /// <summary>The name the layout designer's toolbox shows for the component.</summary>
        public LayoutToolboxItemFriendlyName(string friendlyName) { FriendlyName = friendlyName; }

        public string FriendlyName { get; }
    }
}
