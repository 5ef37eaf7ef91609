// Stand-in for Act.Framework.SupplementalFiles.SupplementalFileManager: the folders of files that go
// with a database (a folder beside the data file).
namespace Act.Framework.SupplementalFiles
{
    public class SupplementalFileManager
    {
        public SupplementalFileLocation Workgroup { get; private set; }

        internal SupplementalFileManager(string databaseFile)
        {
            string dir = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(databaseFile)),
                System.IO.Path.GetFileNameWithoutExtension(databaseFile) + "-database files");
            Workgroup = new SupplementalFileLocation(System.IO.Path.Combine(dir, "Workgroup"));
        }
    }
}
