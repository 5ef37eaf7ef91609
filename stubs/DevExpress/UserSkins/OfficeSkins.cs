// Stands in for DevExpress.UserSkins.OfficeSkins (outside code that can't be had): the Office skins; Register adds their names.
namespace DevExpress.UserSkins
{
    public static class OfficeSkins
    {
        public static void Register()
        {
            foreach (string s in new[] { "Office 2007 Blue", "Office 2007 Black", "Office 2007 Silver", "Office 2007 Green", "Office 2007 Pink" })
                DevExpress.Skins.SkinManager.Default.Skins.Register(s);
        }
    }
}
