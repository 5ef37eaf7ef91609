// Stands in for Act.Framework.SupplementalFiles.CompressionType: how hard a backup is compressed.
namespace Act.Framework.SupplementalFiles
{
    public enum CompressionType
    {
        None = 0,
        Normal = 1,
        Maximum = 2,
        /// <summary>A zip archive (the backup file's format).</summary>
        ZZIP = 3
    }
}
