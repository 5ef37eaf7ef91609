// Stands in for AddinExpress.MSO.ADXErrorEventArgs (Add-in Express for Office, outside code that can't be had): an exception that an add-in's event handler let out.
namespace AddinExpress.MSO
{
    public class ADXErrorEventArgs : System.EventArgs
    {
        public ADXErrorEventArgs(System.Exception error) { ADXError = error; }

        public System.Exception ADXError { get; }

        /// <summary>Set by the handler when it has dealt with the error (no default message then).</summary>
        public bool Handled { get; set; }
    }
}
