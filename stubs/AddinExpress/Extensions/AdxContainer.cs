// Stands in for Add-in Express's AdxContainer (outside code that can't be had): the container window between a form and its host window.
namespace AddinExpress.Extensions
{
    public class AdxContainer
    {
        public AdxContainer(ADXForm form)
        {
            Form = form;
        }

        public ADXForm Form { get; private set; }
    }
}
