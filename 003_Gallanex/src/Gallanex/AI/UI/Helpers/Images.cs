/*
 * Loads icons and images that are embedded as manifest resources in the executing assembly. It
 * finds them by file-name suffix rather than by full resource name and returns null when no name
 * matches.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace Gallanex.AI.UI.helpers
{
    internal class Images
    {
        public static Icon GetEmbeddedIcon(string resourceFileName)
        {
            var asm = Assembly.GetExecutingAssembly();

            // The suffix match ignores case, so "logo.ico" matches "Gallanex.Resources.Logo.ICO".
            // If several names match, the first one wins.
            string resource = asm
                .GetManifestResourceNames()
                .FirstOrDefault(n =>
                    n.EndsWith(resourceFileName, StringComparison.OrdinalIgnoreCase));

            if (resource == null)
                return null;

            using (var stream = asm.GetManifestResourceStream(resource))
            {
                if (stream == null)
                    return null;

                return new Icon(stream);
            }
        }



        public static Image GetEmbeddedBitMap(string resourceFileName)
        {
            var asm = Assembly.GetExecutingAssembly();

            string resource = asm
                .GetManifestResourceNames()
                .FirstOrDefault(n =>
                    n.EndsWith(resourceFileName, StringComparison.OrdinalIgnoreCase));

            if (resource == null)
                return null;

            using (var stream = asm.GetManifestResourceStream(resource))
            {
                if (stream == null)
                    return null;

                // Copying into a new Bitmap detaches the result from the stream, which closes when
                // the using blocks end. Image.FromStream needs its stream to stay open for as long
                // as the image is used.
                using (Image temp = Image.FromStream(stream))
                {
                    return new Bitmap(temp);
                }
            }
        }
    }
}
