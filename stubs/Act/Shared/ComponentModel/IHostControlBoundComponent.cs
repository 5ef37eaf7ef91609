// Stands in for Act.Shared.ComponentModel.IHostControlBoundComponent (outside code that can't be had): the interface that the project's declarations name.
namespace Act.Shared.ComponentModel
{
    public interface IHostControlBoundComponent
    {
        /// <summary>The control that shows the bound field.</summary>
        System.Windows.Forms.Control HostControl { get; set; }
    }
}
