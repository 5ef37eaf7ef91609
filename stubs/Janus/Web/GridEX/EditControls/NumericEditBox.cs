// Stands in for Janus.Web.GridEX.EditControls.NumericEditBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Web.GridEX.EditControls
{
    public class NumericEditBox : System.Windows.Forms.TextBox
    {
        /// <summary>The kind of number the box holds.</summary>
        public Janus.Web.GridEX.NumericEditValueType ValueType { get; set; }

        /// <summary>How the number is formatted (kept as set).</summary>
        public Janus.Web.GridEX.NumericEditFormatMask FormatMask { get; set; }

        /// <summary>The control's inline CSS style entries (name to value), as a web control's Style.</summary>
        public System.Collections.Specialized.StringDictionary Style { get; } = new System.Collections.Specialized.StringDictionary();
    }
}
