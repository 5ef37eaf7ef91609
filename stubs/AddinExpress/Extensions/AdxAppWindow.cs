// Stands in for Add-in Express's AdxAppWindow (outside code that can't be had): the host window a form is docked into, with its screen position.
namespace AddinExpress.Extensions
{
    public class AdxAppWindow
    {
        public AdxWindowPos ScreenPos;

        public AdxAppWindow(ADXForm form)
        {
            Form = form;
        }

        public ADXForm Form { get; private set; }
    }
}
