// Stands in for DevExpress.LookAndFeel.UserLookAndFeel (outside code that can't be had): a control's own paint style.
namespace DevExpress.LookAndFeel
{
    public class UserLookAndFeel
    {
        /// <summary>The look the application's forms and controls take unless they set their own.</summary>
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();

        public LookAndFeelStyle Style { get; set; } = LookAndFeelStyle.Skin;
        public bool UseDefaultLookAndFeel { get; set; } = true;

        /// <summary>The skin's name, as set.</summary>
        public string SkinName { get; set; }

        /// <summary>The colour that tints the skin (Empty: none).</summary>
        public System.Drawing.Color SkinMaskColor { get; set; }

        /// <summary>True: drawn in the Windows theme.</summary>
        public bool UseWindowsXPTheme { get; set; }

        /// <summary>Paints in the named skin.</summary>
        public void SetSkinStyle(string skinName)
        {
            SkinName = skinName;
            Style = LookAndFeelStyle.Skin;
        }

        /// <summary>Takes the other look-and-feel's style, skin and theme settings.</summary>
        public void Assign(UserLookAndFeel source)
        {
            if (source == null) return;
            Style = source.Style;
            UseDefaultLookAndFeel = source.UseDefaultLookAndFeel;
            SkinName = source.SkinName;
            UseWindowsXPTheme = source.UseWindowsXPTheme;
        }
    }
}
