// Stands in for Act.Shared.ComponentModel.LayoutToolboxItemFriendlyNameAttribute (outside code that can't be had): the
// attribute the project's components carry, as <LayoutToolboxItemFriendlyName()> or in full.
namespace Act.Shared.ComponentModel
{
    public class LayoutToolboxItemFriendlyNameAttribute : System.Attribute
    {
        public LayoutToolboxItemFriendlyNameAttribute() { }

        /// <summary>The name the layout designer's toolbox shows for the component.</summary>
        public LayoutToolboxItemFriendlyNameAttribute(string friendlyName) { FriendlyName = friendlyName; }

        public string FriendlyName { get; }
    }
}
