/*
 * Applies process-wide DevExpress reporting settings once: CodeDOM layout deserialization,
 * expression bindings in the designer, and unrestricted script execution.
 */
using DevExpress.XtraReports.Configuration;
using DevExpress.XtraReports.Security;
using DevExpress.XtraReports.UI;

public static class DevExpressBootstrap
{
	private static bool _initialized;

	public static void Init()
	{
		if (_initialized) return;
		// The flag is set before the settings are applied, so later calls return early even if the
		// first attempt threw.
		_initialized = true;

		try
		{
			Settings.Default.AllowCodeDomLayoutDeserialization = true;
			Settings.Default.UserDesignerOptions.DataBindingMode = DataBindingMode.Expressions;
			Settings.Default.UserDesignerOptions.ConvertBindingsToExpressions = PromptBoolean.True;
			// Optional, but helps if SomeFunction references Utility.X (no whitelisting needed for static calls)
			ScriptPermissionManager.GlobalInstance = new ScriptPermissionManager(ExecutionMode.Unrestricted);
		}
		catch (System.Exception ex)
		{
			throw ex;
		}
	}
}
