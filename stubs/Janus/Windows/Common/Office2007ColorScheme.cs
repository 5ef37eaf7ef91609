// Stands in for Janus.Windows.Common.Office2007ColorScheme: the Office colour schemes of the common library.
namespace Janus.Windows.Common
{
    public enum Office2007ColorScheme
    {
        Default,
        Black,
        Silver,
        Blue,
        /// <summary>The control's Office2007CustomColor.</summary>
        Custom
    }
}
