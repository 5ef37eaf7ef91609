// Stands in for TXTextControl.DocumentTarget (outside code that can't be had): a named target (bookmark) a document
// keeps; the project keeps the e-mail subject line in one (TargetName "ACTEmailSubjectLine", the subject in Name).
namespace TXTextControl
{
    public class DocumentTarget
    {
        public DocumentTarget(string targetName) { TargetName = targetName; Name = ""; }

        public string TargetName { get; set; }
        public string Name { get; set; }
    }
}
