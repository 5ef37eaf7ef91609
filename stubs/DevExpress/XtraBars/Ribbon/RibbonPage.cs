// Stands in for DevExpress.XtraBars.Ribbon.RibbonPage (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPage
    {
        public string Name { get; set; }
        public string Text { get; set; }
        public bool Visible { get; set; } = true;

        /// <summary>The page's groups, in order.</summary>
        public RibbonPageGroupCollection Groups { get; } = new RibbonPageGroupCollection();

        private RibbonPageImageOptions imageOptions;

        public RibbonPageImageOptions ImageOptions { get { return imageOptions ?? (imageOptions = new RibbonPageImageOptions()); } }
    }
}
