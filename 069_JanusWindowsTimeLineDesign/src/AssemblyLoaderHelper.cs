/*
 * Registers, at most once, a handler on the current AppDomain's AssemblyResolve event. When a
 * listed assembly fails to load, the handler answers with an already loaded assembly whose full
 * name contains both the same base name and the stored token. AttachCurrentDomainEvents must run
 * first, because it upper-cases the name list and the token that the handler's case-sensitive
 * Contains checks compare against.
 */
using System;
using System.Reflection;

namespace Janus.Windows.TimeLine.Design
{
    internal static class AssemblyLoaderHelper
    {
        /// <summary>
        /// Set after the first attach, so later calls neither upper-case the arrays again nor add a
        /// second handler.
        /// </summary>
        private static bool _isLoaded;
        private static string[] janusReferences = { "Janus.Data.v4", "Janus.Windows.Common.v4", "Janus.Windows.TimeLine.v4" };
        private static string janusStrongName = "21d5517571b185bf";

        /// <summary>
        /// Adiciona un Handler para solucionar problemas en los AssemblyReference.
        /// </summary>
        internal static void AttachCurrentDomainEvents()
        {
            if (!_isLoaded)
            {
                for (int i = 0; i < janusReferences.Length; i++)
                    janusReferences[i] = janusReferences[i].ToUpperInvariant();

                janusStrongName = janusStrongName.ToUpperInvariant();

                AppDomain currentDomain = AppDomain.CurrentDomain;
                currentDomain.AssemblyResolve += new ResolveEventHandler(app_AssemblyResolve);

                _isLoaded = true;
            }
        }

        private static Assembly app_AssemblyResolve(object sender, ResolveEventArgs args)

        {
            string assemblyName = args.Name.ToUpperInvariant();

            // Satellite resource requests are skipped, and only requested names that contain the
            // upper-cased token go on to the base-name search.
            if (!assemblyName.Contains(".resources".ToUpperInvariant()) && assemblyName.Contains(janusStrongName))
            {
                foreach (string assemblyItem in janusReferences)
                {
                    if (assemblyName.Contains(assemblyItem.ToUpperInvariant()))
                    {
                        Assembly[] loadedAssemblies = AppDomain.CurrentDomain.GetAssemblies();

                        foreach (Assembly loadedAssembly in loadedAssemblies)
                        {
                            string fullLoadedAssemblyName = loadedAssembly.FullName.ToUpperInvariant();

                            // Matching is by substring only, so any loaded assembly carrying the
                            // token and base name is returned whatever version was requested.
                            if (fullLoadedAssemblyName.Contains(janusStrongName) && fullLoadedAssemblyName.Contains(assemblyItem))
                                return loadedAssembly;
                        }
                    }
                }
            }

            // Returning null leaves the load failure to the runtime's normal handling.
            return null;
        }
    }
}
