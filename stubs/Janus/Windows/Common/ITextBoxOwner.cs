// Stands in for Janus.Windows.Common.ITextBoxOwner: a control with an editing text box, whose default
// context menu can be turned off.
namespace Janus.Windows.Common
{
    public interface ITextBoxOwner
    {
        bool UseDefaultMenu { get; set; }
    }
}
