// Stands in for Act.Shared.ComponentModel.IHostControlBoundComponent (outside code that can't be had): the interface that the project's declarations name.
namespace Act.Shared.ComponentModel
{
    public interface IHostControlBoundComponent
    {
    }
}
