// Stands in for DevExpress.Skins.SkinManager (outside code that can't be had): the skins the program can paint with.
// The stand-in paints plain WinForms; it knows the skins by name.
namespace DevExpress.Skins
{
    public class SkinManager
    {
        public static SkinManager Default { get; } = new SkinManager();

        private SkinManager() { foreach (string s in new[] { "Caramel", "Money Twins", "Lilian", "The Asphalt World", "iMaginary", "Black", "Blue" }) Skins.Register(s); }

        public SkinContainerCollection Skins { get; } = new SkinContainerCollection();

        /// <summary>True once forms may be painted in the skin.</summary>
        public static bool FormSkinsEnabled { get; private set; }

        public static void EnableFormSkins() { FormSkinsEnabled = true; }

        /// <summary>True once MDI child forms may be painted in the skin.</summary>
        public static bool MdiFormSkinsEnabled { get; private set; }

        public static void EnableMdiFormSkins() { MdiFormSkinsEnabled = true; }
    }
}
