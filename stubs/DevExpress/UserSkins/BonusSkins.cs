// Stands in for DevExpress.UserSkins.BonusSkins (outside code that can't be had): the extra skins; Register adds their names.
namespace DevExpress.UserSkins
{
    public static class BonusSkins
    {
        public static void Register()
        {
            foreach (string s in new[] { "Coffee", "Liquid Sky", "London Liquid Sky", "Glass Oceans", "Stardust", "Xmas 2008 Blue", "Valentine", "McSkin", "Summer 2008", "Pumpkin", "Dark Side", "Springtime", "Darkroom", "Foggy", "High Contrast", "Seven", "Sharp" })
                DevExpress.Skins.SkinManager.Default.Skins.Register(s);
        }
    }
}
