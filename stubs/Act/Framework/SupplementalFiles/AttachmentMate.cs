// Stands in for Act.Framework.SupplementalFiles.AttachmentMate (outside code that can't be had): the kind of record
// an attachment goes with.
namespace Act.Framework.SupplementalFiles
{
    public enum AttachmentMate
    {
        Contact,
        Company,
        Group,
        Opportunity,
        Activity,
        History,
        /// <summary>A contact's history (the same as History).</summary>
        ContactHistory = History,
        Note,
        ActivityHistory,
        File
    }
}
