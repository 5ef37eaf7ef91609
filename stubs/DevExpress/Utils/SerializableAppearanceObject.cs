// Stands in for DevExpress.Utils.SerializableAppearanceObject: an appearance (colours, font) the designer writes out.
namespace DevExpress.Utils
{
    public class SerializableAppearanceObject : AppearanceObject
    {
    }
}
