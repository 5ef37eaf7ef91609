// Stand-in for Act.Framework.SupplementalFiles.SupplementalFileLocation: one folder of a database's files.
namespace Act.Framework.SupplementalFiles
{
    public class SupplementalFileLocation
    {
        public string Path { get; private set; }

        internal SupplementalFileLocation(string path) { Path = path; }
    }
}
