// Stands in for DevExpress.XtraEditors.Controls.EditorButton: a button of a button editor (a spin editor's up/down pair).
namespace DevExpress.XtraEditors.Controls
{
    public class EditorButton
    {
        public EditorButton() { }

        public EditorButton(ButtonPredefines kind) { Kind = kind; }

        /// <summary>The designer's full form: kind, caption, width, enabled, visible, left, image options, shortcut,
        /// the appearances of its states, tool tip, tag, super tip and tool-tip anchor; the stand-in keeps the kind and
        /// the normal appearance.</summary>
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft,
            EditorButtonImageOptions imageOptions, DevExpress.Utils.KeyShortcut shortcut,
            DevExpress.Utils.SerializableAppearanceObject appearance, DevExpress.Utils.SerializableAppearanceObject appearanceHovered,
            DevExpress.Utils.SerializableAppearanceObject appearancePressed, DevExpress.Utils.SerializableAppearanceObject appearanceDisabled,
            string toolTip, object tag, object superTip, DevExpress.Utils.ToolTipAnchor toolTipAnchor)
        {
            Kind = kind;
            if (appearance != null) this.appearance = appearance;
        }

        private DevExpress.Utils.AppearanceObject appearance = new DevExpress.Utils.SerializableAppearanceObject();

        /// <summary>The colours the button is drawn with, as set.</summary>
        public DevExpress.Utils.AppearanceObject Appearance { get { return appearance; } }

        /// <summary>The built-in kind of the button (Combo: the drop-down arrow).</summary>
        public ButtonPredefines Kind { get; set; }
    }
}
