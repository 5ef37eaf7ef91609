// Stands in for DevComponents.DotNetBar.eWizardTitleImageAlignment (outside code that can't be had): the side of the header image.
namespace DevComponents.DotNetBar
{
    public enum eWizardTitleImageAlignment { Left, Right }
}
