// Stands in for DevExpress.XtraPrinting.CreateAreaEventArgs (outside code that can't be had): the area of a printed page being made.
namespace DevExpress.XtraPrinting
{
    public class CreateAreaEventArgs : System.EventArgs
    {
    }
}
