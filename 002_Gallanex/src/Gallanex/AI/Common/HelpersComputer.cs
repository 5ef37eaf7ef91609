/*
 * Reports whether a file is locked by trying to open it for reading and writing while letting
 * others share it the same way.
 */
using System.IO;

namespace Gallanex.AI.Common
{
    public static class HelpersComputer
    {
        public static bool FileInUse(string fileName)
        {
            // A blank name or a missing file counts as not in use.
            if (string.IsNullOrWhiteSpace(fileName))
            {
                return false;
            }

            if (!System.IO.File.Exists(fileName))
            {
                return false;
            }

            try
            {
                using (var stream = new System.IO.FileStream(
                    fileName,
                    System.IO.FileMode.Open,
                    System.IO.FileAccess.ReadWrite,
                    System.IO.FileShare.ReadWrite))
                {
                    return false;
                }
            }
            catch (System.IO.IOException)
            {
                return true;
            }
            catch (System.UnauthorizedAccessException)
            {
                // A read-only file, or one the user may not write to, also throws here and is
                // reported as in use.
                return true;
            }
        }
    }
}
