using System;
using System.Reflection;

namespace Janus.Windows.UI.Design
{
    /// <summary>
    /// Supplies already-loaded copies of the listed libraries when the runtime cannot locate them,
    /// matching on both simple name and public key token.
    /// </summary>
    internal static class AssemblyLoaderHelper
    {
        #region Static members

        private static bool _isLoaded;
        private static string[] janusReferences = new string[] { "Janus.Windows.Common.v4", "Janus.Windows.UI.v4" };
        private static string janusStrongName = "21d5517571b185bf";

        #endregion


        internal static void AttachCurrentDomainEvents()
        {
            // The handler is attached at most once per application domain, however many designers
            // or serializers are created.
            if (!_isLoaded)
            {
                // Names are upper-cased once here so the case-insensitive Contains checks in the
                // resolver compare like with like.
                for (int i = 0; i < janusReferences.Length; i++)
                    janusReferences[i] = janusReferences[i].ToUpperInvariant();

                janusStrongName = janusStrongName.ToUpperInvariant();

                AppDomain domain = AppDomain.CurrentDomain;
                domain.AssemblyResolve += new ResolveEventHandler(app_AssemblyResolve);

                _isLoaded = true;
            }
        }

        private static Assembly app_AssemblyResolve(object sender, ResolveEventArgs args)
        {
            string assemblyName = args.Name.ToUpperInvariant();
            // Satellite resource requests are left to the runtime; returning null lets it fall
            // back to neutral resources.
            if (!assemblyName.Contains(".resources".ToUpperInvariant()))
            {
                if (assemblyName.Contains(janusStrongName))
                {
                    foreach (string janusReference in janusReferences)
                    {
                        if (assemblyName.Contains(janusReference.ToUpperInvariant()))
                        {
                            Assembly[] loadedAssemblies = AppDomain.CurrentDomain.GetAssemblies();
                            foreach (Assembly loadedAssembly in loadedAssemblies)
                            {
                                string loadedAssemblyName = loadedAssembly.FullName.ToUpperInvariant();
                                // Returns the first loaded match regardless of version, so any
                                // loaded copy with the same token and name satisfies the request.
                                if (loadedAssemblyName.Contains(janusStrongName) && loadedAssemblyName.Contains(janusReference))
                                {
                                    return loadedAssembly;
                                }
                            }
                        }
                    }
                }
            }
            // Null tells the runtime this handler did not resolve the request.
            return null;
        }
    }
}
