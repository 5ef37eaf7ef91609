// Stands in for DevExpress.Skins.SkinContainerCollection (outside code that can't be had): the skins registered.
namespace DevExpress.Skins
{
    public class SkinContainerCollection : System.Collections.Generic.List<SkinContainer>
    {
        /// <summary>Registers a skin of that name once.</summary>
        public void Register(string skinName)
        {
            if (!Exists(s => s.SkinName == skinName)) Add(new SkinContainer(skinName));
        }
    }
}
