// Stands in for DevExpress.XtraTab.PageAppearance (outside code that can't be had): a page's appearances; PageClient
// (the page body) is the page's own background.
namespace DevExpress.XtraTab
{
    public class PageAppearance
    {
        private readonly DevExpress.Utils.AppearanceObject header = new DevExpress.Utils.AppearanceObject();
        private readonly DevExpress.Utils.AppearanceObject headerActive = new DevExpress.Utils.AppearanceObject();
        private readonly DevExpress.Utils.AppearanceObject pageClient = new DevExpress.Utils.AppearanceObject();

        public DevExpress.Utils.AppearanceObject Header { get { return header; } }
        public DevExpress.Utils.AppearanceObject HeaderActive { get { return headerActive; } }
        public DevExpress.Utils.AppearanceObject PageClient { get { return pageClient; } }
    }
}
