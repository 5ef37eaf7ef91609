// Part of the Visual Studio host example: the add-in entry (EnvDTE.AddIn) that Visual Studio hands to OnConnection.
namespace VsAddinHost
{
    public class HostAddIn
    {
        public HostAddIn(string progId)
        {
            ProgID = progId;
        }

        /// <summary>The add-in's class name: its commands are named ProgID & "." & command.</summary>
        public string ProgID { get; private set; }
    }
}
