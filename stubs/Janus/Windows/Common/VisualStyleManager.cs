// Stands in for Janus.Windows.Common.VisualStyleManager: a component holding colour schemes.
using System.Collections.Generic;
using System.ComponentModel;

namespace Janus.Windows.Common
{
    public class VisualStyleManager : Component
    {
        private readonly List<JanusColorScheme> colorSchemes = new List<JanusColorScheme>();

        public List<JanusColorScheme> ColorSchemes
        {
            get { return colorSchemes; }
        }
    }
}
