// Stands in for Act.Framework.Activities.IActivity (outside code that can't be had): the interface that the project's declarations name.
namespace Act.Framework.Activities
{
    public interface IActivity
    {
    }
}
