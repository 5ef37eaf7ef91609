// Stands in for DevExpress.XtraReports.Security.ScriptPermissionManager (outside code that can't be had): the
// permission report scripts run under, application-wide.
namespace DevExpress.XtraReports.Security
{
    public class ScriptPermissionManager
    {
        public ScriptPermissionManager(ExecutionMode executionMode) { ExecutionMode = executionMode; }

        public ExecutionMode ExecutionMode { get; private set; }

        /// <summary>The manager in force for the application.</summary>
        public static ScriptPermissionManager GlobalInstance { get; set; }
    }
}
