// Stands in for DevExpress.LookAndFeel.DefaultLookAndFeel (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.LookAndFeel
{
    public class DefaultLookAndFeel : System.ComponentModel.Component
    {
    }
}
