// Stands in for Act.Framework.SupplementalFiles.ProgressInfoEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Act.Framework.SupplementalFiles
{
    public class ProgressInfoEventArgs : System.EventArgs
    {
        public ProgressInfoEventArgs() { }
        public ProgressInfoEventArgs(int percentComplete, string message) { PercentComplete = percentComplete; Message = message; }

        /// <summary>How far the work is, 0 to 100.</summary>
        public int PercentComplete { get; private set; }
        public string Message { get; private set; }
    }
}
