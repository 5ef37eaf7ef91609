using System;
namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// Deals with loading the Janus Assemblies.
	/// </summary>
	internal static class AssemblyLoaderHelper {
		/// <summary>
		/// Guards against attaching the resolve handler more than once, since every designer and
		/// serializer constructor calls in here.
		/// </summary>
		static bool _isLoaded = false;
	
		#region Attributes for metodology in AssemblyResolve

		/// <summary>
		/// Matched by substring against the requested assembly's full name, so a version suffix or
		/// culture in that name still matches.
		/// </summary>
		static string[] janusReferences = new string[] { "Janus.Windows.Common.v4", "Janus.Windows.ButtonBar.v4" };
		static string janusStrongName = "21d5517571b185bf";

		#endregion

		#region Methods 

		/// <summary>
		/// Its set the assembly's reference loader delegate to first assemblay load, its must set setinto designer.dll
		/// to when it suceedes divert the loading or assembly search to this custom asseblies.
		/// This event exception only happends for the first assembly; Cause for others the shadow assemblie is already loaded
		/// in the stack and no need to search, out the default folders and reflection over it abnormaly
		/// </summary>
		internal static void AttachCurrentDomainEvents() {
			if ( !_isLoaded ) {
				//
				//Convert to upper invariant for string comparison
				for ( int i=0; i < janusReferences.Length; i++ )
					janusReferences[i] = janusReferences[i].ToUpperInvariant();
				// Names are upper-cased once here so the resolve handler can compare without
				// regard to case; this runs only before the first attach.
				janusStrongName = janusStrongName.ToUpperInvariant();

				AppDomain currentDomain = AppDomain.CurrentDomain;
				currentDomain.AssemblyResolve += new ResolveEventHandler(app_AssemblyResolve);
				_isLoaded = true;
			}
		}
		
		/// <summary>
		/// Resolves the dependence to the Janus Assemblies in the recompiled Designer Assemblies
		/// </summary>
		static System.Reflection.Assembly app_AssemblyResolve(object sender, ResolveEventArgs args) {
			// Upper-casing the requested name matches the upper-cased reference list and
			// strong-name token.
			string argsName = args.Name.ToUpperInvariant();

			//The dependence only is with janus asssemblies
			if ( !argsName.Contains(".resources".ToUpperInvariant()) && argsName.Contains(janusStrongName) ) {
				// Only assemblies already loaded in the domain are returned; nothing is loaded
				// from disk, so an unloaded match still resolves to null.
				foreach( string janusReference in janusReferences ) {
					if ( argsName.Contains(janusReference.ToUpperInvariant()) ) {
						System.Reflection.Assembly[] references = AppDomain.CurrentDomain.GetAssemblies();
						foreach( System.Reflection.Assembly reference in references ) {
							string referenceName = reference.FullName.ToUpperInvariant();
							if ( referenceName.Contains(janusStrongName) && referenceName.Contains(janusReference) ) {
								return reference;
							}
						}
					}
				}
			}
			// Null lets the runtime continue its normal failure path for anything that is not a
			// listed library assembly.
			return null;
		}


		#endregion

	}
}
