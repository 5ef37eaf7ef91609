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
            AI = 10000,
            // The hosts AIAU and frmAbout name (the plug-in in ACT! or an add-in); new values.
            ACT = 10001,
            AddIn = 10002
        }
        /// <summary>
        /// Negative values mark states without a valid licence; zero is the demo state.
        /// </summary>
        public enum ProductMode {
            DemoMode = 0,
            Registered = 1,
            Expired = -1,
            Unregistered = -2,
            // The states AIAU and frmAbout test, with the numbers Gallanex.Common.Utilities gives them (the
            // registration returns those), and NotSet (no check made yet), a new value.
            Trial = -4,
            Licensed = -40,
            Unknown = -59,
            NotSet = -100
        }
        public enum SessionType {
            Unknown = -1,
            PC = 0,
            TerminalServer = 1,
            Citrix = 2,
            // The members HelpersSessionEnvironment returns that no folder declared; new values.
            Local = 3,
            RemoteServer = 4,
            // AIAU's names for what HelpersSessionEnvironment calls Local and RemoteServer.
            WindowsClient = Local,
            WindowsServer = RemoteServer
        }

    }
}
