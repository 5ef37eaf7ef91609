using System;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Linq;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Janus.Windows.Ribbon;
using Janus.Windows.Ribbon.Design;
using Xunit;

namespace JanusDesign.Tests
{
    public class RibbonDesignTests
    {
        static string[] Texts(DesignerVerbCollection verbs)
        {
            return verbs.Cast<DesignerVerb>().Select(v => v.Text).ToArray();
        }

        static void Invoke(ComponentDesigner designer, string verb)
        {
            designer.Verbs.Cast<DesignerVerb>().First(v => v.Text == verb).Invoke();
        }

        class Names : INameCreationService
        {
            int count;
            public string CreateName(System.ComponentModel.IContainer container, Type type) { return type.Name + ++count; }
            public bool IsValidName(string name) { return true; }
            public void ValidateName(string name) { }
        }

        // A form on a design surface: what its host creates is sited, named and gets its designer.
        static IDesignerHost Host()
        {
            IDesignerHost host = (IDesignerHost)new DesignSurface(typeof(Form)).GetService(typeof(IDesignerHost));
            host.AddService(typeof(INameCreationService), new Names());
            return host;
        }

        [Fact]
        public void RibbonAndStatusBarDesigners_OfferTheirVerbs()
        {
            Assert.Equal(new[] { "Ribbon Designer...", "New Tab", "About" }, Texts(new RibbonDesigner().Verbs));
            Assert.Equal(new[] { "StatusBar Designer...", "About" }, Texts(new StatusBarDesigner().Verbs));
        }

        [Fact]
        public void RibbonDesigner_SizesOnlySideways()
        {
            Assert.Equal(SelectionRules.Visible | SelectionRules.LeftSizeable | SelectionRules.RightSizeable, new RibbonDesigner().SelectionRules);
        }

        [Fact]
        public void RibbonTabDesigner_NamesANewGroupFromTheCountBeforeAdding()
        {
            IDesignerHost host = Host();
            RibbonTab tab = (RibbonTab)host.CreateComponent(typeof(RibbonTab));
            Invoke((ComponentDesigner)host.GetDesigner(tab), "New Group");
            Invoke((ComponentDesigner)host.GetDesigner(tab), "New Group");
            Assert.Equal(new[] { "Group 0", "Group 1" }, tab.Groups.Select(g => g.Text));
        }

        [Fact]
        public void RibbonGroupDesigner_CaptionsOnlyButtonsWithTheirSiteName()
        {
            IDesignerHost host = Host();
            RibbonGroup group = (RibbonGroup)host.CreateComponent(typeof(RibbonGroup));
            Invoke((ComponentDesigner)host.GetDesigner(group), "New Button");
            Invoke((ComponentDesigner)host.GetDesigner(group), "New CheckBox");
            Assert.Equal(group.Commands[0].Site.Name, group.Commands[0].Text);
            Assert.IsType<CheckBoxCommand>(group.Commands[1]);
            Assert.Equal("", group.Commands[1].Text);
        }

        [Fact]
        public void CommandDesigner_OffersToSelectItsSitedOwner()
        {
            IDesignerHost host = Host();
            RibbonGroup group = (RibbonGroup)host.CreateComponent(typeof(RibbonGroup), "group1");
            Invoke((ComponentDesigner)host.GetDesigner(group), "New Button");
            Assert.Equal(new[] { "Select 'group1'" }, Texts(host.GetDesigner(group.Commands[0]).Verbs));
        }

        [Fact]
        public void ButtonGroupDesigner_AddsItsSixCommandVerbs()
        {
            ButtonGroupDesigner designer = new ButtonGroupDesigner();
            designer.Initialize(new ButtonGroup());
            Assert.Equal(new[] { "New Button", "New CheckBox", "New ComboBox", "New Container Control", "New DropDown", "New Gallery" },
                Texts(designer.Verbs));
        }

        [Fact]
        public void ButtonGroupDesigner_OffersTheSameSixVerbsOnEachRead()
        {
            ButtonGroupDesigner designer = new ButtonGroupDesigner();
            designer.Initialize(new ButtonGroup());
            Texts(designer.Verbs);
            Assert.Equal(6, designer.Verbs.Count);
        }

        [Fact]
        public void BackstageMenuDesigner_AddsATabCaptionedWithItsSiteName()
        {
            IDesignerHost host = Host();
            BackstageMenu menu = (BackstageMenu)host.CreateComponent(typeof(BackstageMenu));
            Invoke((ComponentDesigner)host.GetDesigner(menu), "New Tab");
            Assert.IsType<BackstageTab>(menu.Commands[0]);
            Assert.Equal(menu.Commands[0].Site.Name, menu.Commands[0].Text);
        }

        [Fact]
        public void GalleryDesigner_AddsAnItemCaptionedWithItsSiteName()
        {
            IDesignerHost host = Host();
            Gallery gallery = (Gallery)host.CreateComponent(typeof(Gallery));
            Invoke((ComponentDesigner)host.GetDesigner(gallery), "New Gallery Item");
            Assert.Equal(gallery.GalleryItems[0].Site.Name, gallery.GalleryItems[0].Text);
        }

        [Fact]
        public void GlyphOwnerWrapper_TakesOnlyARibbonOrStatusBar()
        {
            Assert.Throws<InvalidOperationException>(() => new GlyphOwnerWrapper(new Panel()));
        }
    }
}
