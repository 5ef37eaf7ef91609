// Stands in for Act.Framework.SupplementalFiles.Attachment (outside code that can't be had): a file
// attached to a record, kept under the database's files, as the project's code names it.
namespace Act.Framework.SupplementalFiles
{
    public class Attachment
    {
        public string FileName { get; set; }
        public string DisplayName { get; set; }
    }
}
