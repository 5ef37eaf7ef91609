// Stands in for DevExpress.Utils.KeyShortcut: a key combination.
namespace DevExpress.Utils
{
    public class KeyShortcut
    {
        public KeyShortcut(System.Windows.Forms.Keys key) { }
    }
}
