/*
 * Lets the runtime satisfy failed loads of the listed libraries by returning an assembly already
 * loaded in the current AppDomain whose full name contains both that library name and
 * janusStrongName. AttachCurrentDomainEvents upper-cases the lookup strings and then subscribes
 * the resolver, so every later comparison is a case-insensitive substring check. Resource requests
 * and names that match nothing get null, and the runtime's normal load failure continues.
 */
using System;
using System.Reflection;

namespace Janus.Windows.FilterEditor.Design
{
    internal static class AssemblyLoaderHelper
    {
        /// <summary>
        /// Matched as substrings of the requested name and upper-cased in place on the first
        /// attach.
        /// </summary>
        private static string[] janusReferences = { "Janus.Windows.Common.v4", "Janus.Windows.ButtonBar.v4" };

        private static string janusStrongName = "21d5517571b185bf";
        /// <summary>
        /// Keeps repeat calls from subscribing the handler twice or re-upper-casing the stored
        /// strings.
        /// </summary>
        private static Boolean _isLoaded;

        internal static void AttachCurrentDomainEvents()
        {
            if (!_isLoaded)
            {
                int i;
                for (i = 0; i < janusReferences.Length; i++)
                {
                    janusReferences[i] = janusReferences[i].ToUpperInvariant();
                }

                // This must run before the subscription, because the handler compares upper-cased
                // names against these fields.
                janusStrongName = janusStrongName.ToUpperInvariant();

                AppDomain currentDomain = AppDomain.CurrentDomain;
                currentDomain.AssemblyResolve += app_AssemblyResolve;

                _isLoaded = true;
            }
        }

        private static Assembly app_AssemblyResolve(Object sender, ResolveEventArgs args)
        {
            string name = args.Name.ToUpperInvariant();

            // Skips satellite resource requests such as "JANUS.WINDOWS.COMMON.V4.RESOURCES".
            if (!name.Contains(".resources".ToUpperInvariant()))
            {
                if (name.Contains(janusStrongName))
                {
                    foreach (string janusAsmName in janusReferences)
                    {
                        if (name.Contains(janusAsmName.ToUpperInvariant()))
                        {
                            Assembly[] assemblies = AppDomain.CurrentDomain.GetAssemblies();
                            // Version is never compared, so a request for any version is answered
                            // by whichever loaded copy matches first.
                            foreach (Assembly appAsm in assemblies)
                            {
                                string asmName = appAsm.FullName.ToUpperInvariant();
                                if (asmName.Contains(janusStrongName) && asmName.Contains(janusAsmName))
                                {
                                    return appAsm;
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
