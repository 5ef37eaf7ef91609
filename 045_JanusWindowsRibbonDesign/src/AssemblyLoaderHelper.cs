/*
 * Lets assemblies that bind to the library's assemblies receive a copy that is already loaded when
 * normal binding fails. Designer and glyph constructors call AttachCurrentDomainEvents, which on
 * its first call upper-cases the name list and the public key token and subscribes
 * app_AssemblyResolve to the current AppDomain's AssemblyResolve event. The static flag stops
 * later calls from adding the handler again. The handler ignores satellite resource requests and
 * names without the token. It then scans the loaded assemblies by case-insensitive substring
 * match.
 */
using System;
using System.Reflection;
using System.Linq;

namespace Janus.Windows.Ribbon.Design
{
    internal static class AssemblyLoaderHelper
    {
        static bool _isLoaded = false;

        internal static void AttachCurrentDomainEvents()
        {
            if (!_isLoaded)
            {
                // The list and token are upper-cased in place once, so the handler can match them
                // against upper-cased names with a plain Contains.
                for (int i = 0; i < janusReferences.Length; i++)
                {
                    janusReferences[i] = janusReferences[i].ToUpperInvariant();
                }

                janusStrongName = janusStrongName.ToUpperInvariant();

                AppDomain domain = AppDomain.CurrentDomain;
                domain.AssemblyResolve += new ResolveEventHandler(app_AssemblyResolve);
                _isLoaded = true;
            }
        }

        static string[] janusReferences = new string[]
        {
            "Janus.Windows.Common.v4",
            "Janus.Windows.Ribbon.v4",
            "Janus.Windows.UI.v4"
        };

        static string janusStrongName = "21d5517571b185bf";

        private static Assembly app_AssemblyResolve(object sender, ResolveEventArgs args)
        {
            string argFullName = args.Name.ToUpperInvariant();
            // Requests for satellite resource assemblies are never resolved here and drop through
            // to return null.
            if (!argFullName.Contains(".resources".ToUpperInvariant()))
            {
                if (!argFullName.Contains(janusStrongName))
                {
                    return null;
                }

                foreach (string currentName in janusReferences)
                {
                    if (argFullName.Contains(currentName.ToUpperInvariant()))
                    {
                        Assembly[] loadedAssemblies = AppDomain.CurrentDomain.GetAssemblies();

                        foreach (Assembly item in loadedAssemblies)
                        {
                            string itemFullname = item.FullName.ToUpperInvariant();
                            // The match is by substring only and ignores version, so a request for
                            // JANUS.WINDOWS.UI.V4 at any version returns the first loaded assembly
                            // whose full name contains both the token and that name.
                            if (itemFullname.Contains(janusStrongName)
                                && itemFullname.Contains(currentName))
                            {
                                return item;
                            }
                        }
                    }
                }
            }

            // Returning null leaves the bind to fail in the usual way.
            return null;
        }
    }
}
