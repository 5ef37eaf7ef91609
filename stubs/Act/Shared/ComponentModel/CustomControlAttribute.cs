// Stands in for Act.Shared.ComponentModel.CustomControlAttribute (outside code that can't be had): the type that the project's declarations name.
namespace Act.Shared.ComponentModel
{
    public class CustomControlAttribute : System.Attribute
    {
        public CustomControlAttribute() { }
        public CustomControlAttribute(bool isCustomControl) { IsCustomControl = isCustomControl; }
        public bool IsCustomControl { get; }
    }
}
