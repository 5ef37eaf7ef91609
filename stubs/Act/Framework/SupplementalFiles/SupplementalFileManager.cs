// Stand-in for Act.Framework.SupplementalFiles.SupplementalFileManager: the folders of files that go
// with a database (its supplemental folder `<database>-database files` beside the data file).
namespace Act.Framework.SupplementalFiles
{
    public class SupplementalFileManager
    {
        /// <summary>The workgroup's files: the database's supplemental folder itself (its Layouts, Queries, Gallanex ...).</summary>
        public SupplementalFileLocation Workgroup { get; private set; }

        /// <summary>The handler of a long task's progress notices (a backup's).</summary>
        public delegate void ProgressEventHandler(ProgressInfoEventArgs e);

        internal SupplementalFileManager(string databaseFile)
        {
            string dir = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(databaseFile)),
                System.IO.Path.GetFileNameWithoutExtension(databaseFile) + "-database files");
            Workgroup = new SupplementalFileLocation(dir);
            Attachments = new SupplementalFileLocation(System.IO.Path.Combine(dir, "Attachments"));
        }

        /// <summary>The folder that attached files are copied to.</summary>
        public SupplementalFileLocation Attachments { get; private set; }

        /// <summary>
        /// An attachment of the file for a record of the kind given: the file is copied to the Attachments folder
        /// (under a free name), or, as a shortcut, left where it is.
        /// </summary>
        public Attachment CreateAttachment(AttachmentMate mate, string filePath, string displayName, bool shortcut)
        {
            if (!System.IO.File.Exists(filePath)) throw new System.IO.FileNotFoundException("No file to attach.", filePath);
            string target = filePath;
            if (!shortcut)
            {
                System.IO.Directory.CreateDirectory(Attachments.Path);
                string name = System.IO.Path.GetFileNameWithoutExtension(filePath), ext = System.IO.Path.GetExtension(filePath);
                target = System.IO.Path.Combine(Attachments.Path, name + ext);
                for (int i = 1; System.IO.File.Exists(target); i++) target = System.IO.Path.Combine(Attachments.Path, name + " (" + i + ")" + ext);
                System.IO.File.Copy(filePath, target);
            }
            return new Attachment { FileName = target, DisplayName = string.IsNullOrEmpty(displayName) ? System.IO.Path.GetFileName(filePath) : displayName };
        }

        /// <summary>An attachment that points at the file where it is (a shortcut: nothing is copied).</summary>
        public Attachment CreateShortcutAttachment(AttachmentMate mate, string filePath, string displayName, bool option)
        {
            return CreateAttachment(mate, filePath, displayName, true);
        }
    }
}
