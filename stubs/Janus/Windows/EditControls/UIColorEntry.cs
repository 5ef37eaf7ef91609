// Stands in for Janus.Windows.EditControls.UIColorEntry: a colour a colour picker offers.
namespace Janus.Windows.EditControls
{
    public class UIColorEntry
    {
        public UIColorEntry() { }

        public UIColorEntry(System.Drawing.Color color) { Color = color; }

        public System.Drawing.Color Color { get; set; }

        public override string ToString() { return Color.Name; }
    }
}
