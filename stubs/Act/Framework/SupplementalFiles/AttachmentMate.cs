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
        File,
        /// <summary>A file of the local file system (the same as File).</summary>
        File_System_Local = File,
        /// <summary>The record the attachment is written with (the history it goes with).</summary>
        MateToEntity,
        /// <summary>A mail message saved from the mail program (an Outlook .msg file).</summary>
        MAPI
    }
}
