// Stands in for Janus.Windows.Common.JanusColorScheme: a named colour scheme of a VisualStyleManager.
using System.ComponentModel;

namespace Janus.Windows.Common
{
    public class JanusColorScheme : Component
    {
        private string name = "";

        public string Name
        {
            get { return name; }
            set { name = value ?? ""; }
        }
    }
}
