// Stand-in for Act.UI.RegisterType: how a command handler is registered.
namespace Act.UI
{
    public enum RegisterType { Normal, All, Individual, OverrideActOnly, Single, Replace, MenuItem, ToolBarButton, Both, Child, Exclusive, Popup, Global, Always,
        /// <summary>The name other versions give MenuItem.</summary>
        Menu = MenuItem }
}
