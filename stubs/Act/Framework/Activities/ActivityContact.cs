// Stands in for Act.Framework.Activities.ActivityContact (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Activities
{
    public class ActivityContact
    {
    }
}
