// Stands in for Add-in Express's AdxFormRegion (outside code that can't be had): the form region that holds a form.
namespace AddinExpress.Extensions
{
    public class AdxFormRegion
    {
        public AdxFormRegion(ADXForm form)
        {
            Form = form;
        }

        public ADXForm Form { get; private set; }
    }
}
