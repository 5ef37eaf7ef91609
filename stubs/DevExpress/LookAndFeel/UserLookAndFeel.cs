// Stands in for DevExpress.LookAndFeel.UserLookAndFeel (outside code that can't be had): a control's own paint style.
namespace DevExpress.LookAndFeel
{
    public class UserLookAndFeel
    {
        public LookAndFeelStyle Style { get; set; } = LookAndFeelStyle.Skin;
        public bool UseDefaultLookAndFeel { get; set; } = true;

        /// <summary>True: drawn in the Windows theme.</summary>
        public bool UseWindowsXPTheme { get; set; }
    }
}
