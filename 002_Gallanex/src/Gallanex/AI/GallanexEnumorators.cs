using System;

namespace Gallanex.AI {
    /// <summary>
    /// Shared constants and enumerations. Numeric enum values are stored or compared elsewhere, so
    /// existing members must keep their numbers.
    /// </summary>
    public static class GallanexEnumorators {
        public const string GallanexPluginFolder = "\\Plugins\\Gallanex Computing\\";
        public const string AutomationTypeAiReport = "AI report ";
        public static string GallanexSupportFolder => "\\Gallanex Impact AI\\";
        
        
        /// <summary>
        /// Roaming application data folder of the current user, with no trailing separator, so the
        /// folder constants above can be appended directly.
        /// </summary>
        public static string GetPreferencePath() {
            return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
        }
        public enum AutomationType {
            Unknown = -1,
            Auto = 0,
            Report = 1,
            Notification = 2,
            Campaign = 3,
            Alert = 4,
            AIStudio = 5
        }
        /// <summary>
        /// Plugin numbers are not contiguous; each value identifies a distinct product line.
        /// </summary>
        public enum PluginMode : int {
            Impact = 1,
            DymoLabel = 8000,
            PBX = 8001,
            AI = 10000
        }
        /// <summary>
        /// Negative values mark states without a valid licence; zero is the demo state.
        /// </summary>
        public enum ProductMode {
            DemoMode = 0,
            Registered = 1,
            Expired = -1,
            Unregistered = -2
        }
        public enum SessionType {
            Unknown = -1,
            PC = 0,
            TerminalServer = 1,
            Citrix = 2,
            // The members HelpersSessionEnvironment returns that no folder declared; new values.
            Local = 3,
            RemoteServer = 4
        }

    }
}
