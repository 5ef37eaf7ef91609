/*
 * Lets the designer code bind to assemblies that are already loaded in the current AppDomain. The
 * designer constructors call AttachCurrentDomainEvents, which registers the resolver once. When
 * the runtime cannot locate an assembly, the resolver returns an already loaded assembly whose
 * full name contains both the janusStrongName token and the matching janusReferences entry.
 */
using System;
using System.Reflection;

namespace Janus.Windows.ExplorerBar.Design
{
    internal static class AssemblyLoaderHelper
    {
        /// <summary>
        /// Shared across all designers, so the handler is attached only once per AppDomain.
        /// </summary>
        private static bool _isLoaded = false;
        private static String[] janusReferences = new String[] { "Janus.Windows.Common.v4", "Janus.Windows.ExplorerBar.v4" };
        private static String janusStrongName = "21d5517571b185bf";

        internal static void AttachCurrentDomainEvents()
        {
            if (!_isLoaded)
            {
                // Both lists are upper-cased once here so that every later Contains check is
                // case-insensitive against the upper-cased requested name.
                for (int i = 0; i < janusReferences.Length; ++i)
                {
                    janusReferences[i] = janusReferences[i].ToUpperInvariant();
                }
                janusStrongName = janusStrongName.ToUpperInvariant();
                AppDomain myDomain = AppDomain.CurrentDomain;
                myDomain.AssemblyResolve += new ResolveEventHandler(app_AssemblyResolve);
                _isLoaded = true;
            }
        }

        private static Assembly app_AssemblyResolve(object sender, ResolveEventArgs args)
        {
            String assemblyName = args.Name.ToUpperInvariant();
            // Resource requests fall through to null, leaving them to the runtime's default
            // lookup.
            if (!assemblyName.Contains(".resources".ToUpperInvariant()))
            {
                if (assemblyName.Contains(janusStrongName))
                {
                    foreach (String asm in janusReferences)
                    {
                        if (assemblyName.Contains(asm.ToUpperInvariant()))
                        {
                            Assembly[] loadedAssemblies = AppDomain.CurrentDomain.GetAssemblies();
                            foreach (Assembly a in loadedAssemblies)
                            {
                                String fullName = a.FullName.ToUpperInvariant();
                                if (fullName.Contains(janusStrongName) &&
                                    fullName.Contains(asm))
                                {
                                    // Returns the first loaded match, whatever version the request
                                    // names.
                                    return a;
                                }
                            }
                        }
                    }
                }
            }
            return null;
        }
    }
}
