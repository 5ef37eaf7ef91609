/*
 * Loads images embedded as manifest resources in the executing assembly, choosing the first
 * resource name that ends with the requested name plus an image extension, so "add" would also
 * match "quickadd.png". GetIcon builds on GetBitmap, while GIFs are loaded separately.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;

namespace Gallanex.AI.UI.helpers
{
    public static class ResourceLoader
    {
        [DllImport("user32.dll", CharSet = CharSet.Auto)]
        private static extern bool DestroyIcon(IntPtr handle);

        public static Bitmap? GetBitmap(string name)
        {
            Assembly assembly = Assembly.GetExecutingAssembly();
            
            string resourceName = assembly.GetManifestResourceNames()
                .FirstOrDefault(n => n.EndsWith(name + ".png") || n.EndsWith(name + ".jpg") || n.EndsWith(name + ".bmp"));

            if (resourceName == null) return null;

            using (Stream stream = assembly.GetManifestResourceStream(resourceName))
            {
                if (stream == null) return null;
                using (var loaded = new Bitmap(stream))
                {
                    // Copying into a new Bitmap detaches the result from the stream, which is
                    // disposed when the using block ends.
                    return new Bitmap(loaded);
                }
            }
        }

        public static Icon? GetIcon(string name)
        {
            Bitmap? bitmap = GetBitmap(name);
            if (bitmap == null) return null;

            IntPtr iconHandle = IntPtr.Zero;
            try
            {
                iconHandle = bitmap.GetHicon();
                // Icon.FromHandle does not own the handle, so the icon is cloned before
                // DestroyIcon frees the native handle and the temporary bitmap is disposed.
                Icon icon = (Icon)Icon.FromHandle(iconHandle).Clone();
                return icon;
            }
            finally
            {
                if (iconHandle != IntPtr.Zero) DestroyIcon(iconHandle);
                bitmap.Dispose();
            }
        }

        public static Image? GetGif(string name)
        {
            Assembly assembly = Assembly.GetExecutingAssembly();
            string resourceName = assembly.GetManifestResourceNames()
                .FirstOrDefault(n => n.EndsWith(name + ".gif"));

            if (resourceName == null) return null;

            using (Stream stream = assembly.GetManifestResourceStream(resourceName))
            {
                if (stream == null) return null;
                // The MemoryStream is left open because Image.FromStream needs its stream for the
                // image's lifetime, which lets the resource stream be closed.
                var ms = new MemoryStream();
                stream.CopyTo(ms);
                ms.Position = 0;
                return Image.FromStream(ms);
            }
        }
    }
}
