// Stands in for DevExpress.XtraTab.XtraTabPageCollection (outside code that can't be had): the pages of an
// XtraTabControl; Add() makes a page through CreatePage (which a derived collection may override) and adds it.
namespace DevExpress.XtraTab
{
    public class XtraTabPageCollection : System.Collections.IEnumerable
    {
        private readonly XtraTabControl tabControl;

        public XtraTabPageCollection(XtraTabControl tabControl) { this.tabControl = tabControl; }

        private System.Windows.Forms.TabControl.TabPageCollection Pages { get { return ((System.Windows.Forms.TabControl)tabControl).TabPages; } }

        /// <summary>A new page for Add().</summary>
        protected virtual XtraTabPage CreatePage() { return new XtraTabPage(); }

        public XtraTabPage Add()
        {
            XtraTabPage page = CreatePage();
            Pages.Add(page);
            return page;
        }

        public XtraTabPage Add(string text)
        {
            XtraTabPage page = CreatePage();
            page.Text = text;
            Pages.Add(page);
            return page;
        }

        public void Add(XtraTabPage page) { Pages.Add(page); }

        public void AddRange(XtraTabPage[] pages) { foreach (XtraTabPage p in pages) Pages.Add(p); }

        public void Insert(int index, XtraTabPage page) { Pages.Insert(index, page); }

        public void Remove(XtraTabPage page) { Pages.Remove(page); }

        /// <summary>Removes the page; dispose also frees it.</summary>
        public void Remove(XtraTabPage page, bool dispose)
        {
            Pages.Remove(page);
            if (dispose && page != null) page.Dispose();
        }

        public void Clear() { Pages.Clear(); }

        public int Count { get { return Pages.Count; } }

        public XtraTabPage this[int index] { get { return Pages[index] as XtraTabPage; } }

        public XtraTabPage this[string name] { get { return Pages[name] as XtraTabPage; } }

        public bool Contains(XtraTabPage page) { return Pages.Contains(page); }

        public int IndexOf(XtraTabPage page) { return Pages.IndexOf(page); }

        /// <summary>The pages (as objects, like DevExpress' collection).</summary>
        public System.Collections.IEnumerator GetEnumerator() { return Pages.GetEnumerator(); }
    }
}
