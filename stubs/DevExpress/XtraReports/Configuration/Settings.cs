// Stands in for DevExpress.XtraReports.Configuration.Settings (outside code that can't be had): the
// reporting engine's application-wide settings, kept as set.
namespace DevExpress.XtraReports.Configuration
{
    public class Settings
    {
        private static readonly Settings defaultSettings = new Settings();

        /// <summary>The settings in force for the application.</summary>
        public static Settings Default { get { return defaultSettings; } }

        /// <summary>Whether report layouts saved as code may be loaded.</summary>
        public bool AllowCodeDomLayoutDeserialization { get; set; }

        private readonly UserDesignerOptions userDesignerOptions = new UserDesignerOptions();

        /// <summary>The report designer's options.</summary>
        public UserDesignerOptions UserDesignerOptions { get { return userDesignerOptions; } }
    }
}
