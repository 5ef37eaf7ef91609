// Stands in for Janus.Web.GridEX.EditControls.IntegerUpDown (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Web.GridEX.EditControls
{
    public class IntegerUpDown : System.Windows.Forms.NumericUpDown
    {
        /// <summary>The control's inline CSS style entries (name to value), as a web control's Style.</summary>
        public System.Collections.Specialized.StringDictionary Style { get; } = new System.Collections.Specialized.StringDictionary();
    }
}
