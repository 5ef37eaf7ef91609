// Stands in for DevExpress.XtraEditors.WindowsFormsSettings (outside code that can't be had): application-wide
// settings of the controls.
namespace DevExpress.XtraEditors
{
    public static class WindowsFormsSettings
    {
        /// <summary>True once the program asked for per-monitor DPI scaling (the stand-in's plain WinForms controls
        /// are scaled by WinForms itself).</summary>
        public static bool PerMonitorDpiAware { get; private set; }

        public static void SetPerMonitorDpiAware() { PerMonitorDpiAware = true; }
    }
}
