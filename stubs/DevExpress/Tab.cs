// Stand-in for DevExpress.XtraTab (not served): the tab control as a WinForms TabControl whose pages
// are the tab pages' direct parent, as the program's views expect.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraTab
{
    /// <summary>
    /// Pages are plain WinForms tab pages held in the base TabPages collection, which the new
    /// TabPages wraps with casts to XtraTabPage. SelectedPageChanged is raised from
    /// OnSelectedIndexChanged only when the selected page differs from the last one seen, which it
    /// passes as PrevPage.
    /// </summary>
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);

    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage PrevPage { get; }
        public XtraTabPage Page { get; }
    }

    public class XtraTabPage : TabPage
    {
        public XtraTabPage() { }
        public XtraTabPage(string text) : base(text) { }
    }

    public class XtraTabPageCollection : IEnumerable<XtraTabPage>
    {
        private readonly XtraTabControl owner;
        internal XtraTabPageCollection(XtraTabControl owner) { this.owner = owner; }

        public int Count => owner.BaseTabPages.Count;
        public XtraTabPage this[int index] => (XtraTabPage)owner.BaseTabPages[index];

        public XtraTabPage Add(string text)
        {
            var page = new XtraTabPage(text);
            owner.BaseTabPages.Add(page);
            return page;
        }

        public void RemoveAt(int index) { owner.RemovePage(index); }

        public IEnumerator<XtraTabPage> GetEnumerator()
        {
            foreach (TabPage page in owner.BaseTabPages) yield return (XtraTabPage)page;
        }

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        private XtraTabPage previous;

        public XtraTabControl() { TabPages = new XtraTabPageCollection(this); }

        public new XtraTabPageCollection TabPages { get; }
        internal TabPageCollection BaseTabPages => base.TabPages;

        public event TabPageChangedEventHandler SelectedPageChanged;

        public XtraTabPage SelectedTabPage
        {
            get { return SelectedTab as XtraTabPage; }
            set { SelectedTab = value; }
        }

        public int SelectedTabPageIndex => SelectedIndex;

        /// <summary>Removes a page; the page left selected is shown and the change raised, as the suite's control
        /// does (Mono's TabControl does neither).</summary>
        internal void RemovePage(int index)
        {
            base.TabPages.RemoveAt(index);
            if (SelectedTab != null) ((Control)SelectedTab).Visible = true;
            OnSelectedIndexChanged(EventArgs.Empty);
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            var page = SelectedTabPage;
            if (page == previous) return;
            var prev = previous;
            previous = page;
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, page));
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
