// Stands in for DevExpress.LookAndFeel.LookAndFeelStyle (outside code that can't be had): the paint style of a control.
namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat, UltraFlat, Style3D, Office2003, Skin }
}
