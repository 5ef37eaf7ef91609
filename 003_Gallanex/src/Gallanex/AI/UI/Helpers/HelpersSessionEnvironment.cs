/*
 * Classifies the current Windows session as Citrix, local or remote server. GetSessionType checks
 * for Citrix first, through the SESSIONNAME environment variable. It then checks the
 * terminal-server flag. Only for a remote session does it call ntdll's RtlGetVersion to ask
 * whether the OS is a server product.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using static Gallanex.AI.GallanexEnumorators;
namespace Gallanex.AI.UI.Helpers
{
    public static class HelpersSessionEnvironment
    {
        [DllImport("ntdll.dll", CharSet = CharSet.Unicode)]
        private static extern int RtlGetVersion(ref RTL_OSVERSIONINFOEX versionInfo);

        /// <summary>
        /// Sequential Unicode layout so the fields line up with the native structure that
        /// RtlGetVersion fills in.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
        private struct RTL_OSVERSIONINFOEX
        {
            public int dwOSVersionInfoSize;
            public int dwMajorVersion;
            public int dwMinorVersion;
            public int dwBuildNumber;
            public int dwPlatformId;
            [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 128)]
            public string szCSDVersion;
            public ushort wServicePackMajor;
            public ushort wServicePackMinor;
            public ushort wSuiteMask;
            public byte wProductType;
            public byte wReserved;
        }

        /// <summary>
        /// Product type that RtlGetVersion reports for workstation editions; any other value is
        /// treated as a server.
        /// </summary>
        private const byte VER_NT_WORKSTATION = 0x0000001;

        public static bool IsRemoteSession()
        {
            return SystemInformation.TerminalServerSession;
        }
        public static bool IsCitrixSession()
        {
            string sessionName = Environment.GetEnvironmentVariable("SESSIONNAME");
            // A missing or blank variable means not Citrix; otherwise the prefix match ignores
            // case, so a value starting with "ica" also matches.
            return !string.IsNullOrWhiteSpace(sessionName) &&
                   sessionName.StartsWith("ICA", StringComparison.OrdinalIgnoreCase);
        }

        public static bool IsWindowsServer()
        {
            // The size field must be set before the call so the native side knows which structure
            // version it is filling.
            var osInfo = new RTL_OSVERSIONINFOEX
            {
                dwOSVersionInfoSize = Marshal.SizeOf(typeof(RTL_OSVERSIONINFOEX))
            };

            int result = RtlGetVersion(ref osInfo);
            // A nonzero status means the call failed, and the method then reports a server rather
            // than a workstation.
            if (result != 0)
            {
                return true;
            }

            return osInfo.wProductType != VER_NT_WORKSTATION;
        }
        public static SessionType GetSessionType()
        {
            if (IsCitrixSession())
            {
                return SessionType.Citrix;
            }

            if (!IsRemoteSession())
            {
                return SessionType.Local;
            }

            // A remote session into a workstation OS is counted as Local, the same as a console
            // session.
            return IsWindowsServer() ? SessionType.RemoteServer : SessionType.Local;
        }
    }
}
