using System.ComponentModel.Design;
using System.Linq;
using Janus.Windows.GridEX.Design;
using Janus.Windows.Schedule.Design;
using Xunit;

namespace JanusDesign.Tests
{
    public class DesignerTests
    {
        static string[] Texts(DesignerVerbCollection verbs)
        {
            return verbs.Cast<DesignerVerb>().Select(v => v.Text).ToArray();
        }

        [Fact]
        public void GridEXDesigner_OffersItsVerbs()
        {
            Assert.Equal(new[] { "GridEX Designer...", "Retrieve Structure", "Retrieve Hierarchical Structure", "Reset Defaults", "About" },
                Texts(new GridEXDesigner().Verbs));
        }

        [Fact]
        public void ScheduleDesigner_OffersItsVerbs()
        {
            Assert.Equal(new[] { "Schedule Designer...", "Retrieve Fields", "About" }, Texts(new ScheduleDesigner().Verbs));
        }
    }
}
