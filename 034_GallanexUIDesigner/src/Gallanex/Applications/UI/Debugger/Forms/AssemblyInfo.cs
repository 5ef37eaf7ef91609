using System;
using System.Reflection;

namespace Gallanex.Applications.UI.Debugger.Forms
{
	sealed class AssemblyInfo
	{
		public void New() { }

		#region Properties

		public bool BetaRelease {

			get {

				return false;
			}
		}

		public string Copyright {
			get {
				var ass = (AssemblyCopyrightAttribute)Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(), typeof(AssemblyCopyrightAttribute));

				return ass.Copyright.ToString();
			}
		}

		public string Company {
			get {
				AssemblyCompanyAttribute ass = (AssemblyCompanyAttribute)Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(), typeof(AssemblyCompanyAttribute));

				return ass.Company.ToString();
			}
		}

		public string FileVersion {
			get {
				AssemblyFileVersionAttribute ass = (AssemblyFileVersionAttribute)Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(), typeof(AssemblyFileVersionAttribute));

				return ass.Version.ToString();
			}
		}

		public string Description {
			get {
				AssemblyDescriptionAttribute ass = (AssemblyDescriptionAttribute)Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(), typeof(AssemblyDescriptionAttribute));

				return ass.Description.ToString();
			}
		}
		#endregion
	}
}
