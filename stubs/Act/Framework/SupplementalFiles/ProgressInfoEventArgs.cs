// Stands in for Act.Framework.SupplementalFiles.ProgressInfoEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Act.Framework.SupplementalFiles
{
    public class ProgressInfoEventArgs : System.EventArgs
    {
    }
}
