// Stands in for DevExpress.Skins.SkinContainer (outside code that can't be had): a registered skin, known by its name.
namespace DevExpress.Skins
{
    public class SkinContainer
    {
        public SkinContainer(string skinName) { SkinName = skinName; }

        public string SkinName { get; }
    }
}
