// Stand-in for DevExpress.XtraTab: XtraTabControl is a TabControl, XtraTabPage a TabPage (a hidden page is taken out of its control).
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraTab
{
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);

    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage PrevPage { get; }
        public XtraTabPage Page { get; }
    }

    public class PageAppearance
    {
        public AppearanceObject Header { get; } = new AppearanceObject();
        public AppearanceObject PageClient { get; } = new AppearanceObject();
    }

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        private XtraTabPage current;
        public event TabPageChangedEventHandler SelectedPageChanged;
        public XtraTabPage SelectedTabPage { get => SelectedTab as XtraTabPage; set => SelectedTab = value; }
        public int SelectedTabPageIndex { get => SelectedIndex; set => SelectedIndex = value; }
        public PageAppearance AppearancePage { get; } = new PageAppearance();
        public void BeginInit() { }
        public void EndInit() { current = SelectedTabPage; }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            var prev = current;
            current = SelectedTabPage;
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, current));
        }
    }

    public class XtraTabPage : TabPage
    {
        private XtraTabControl owner;
        private int ownerIndex;
        public PageAppearance Appearance { get; } = new PageAppearance();

        /// <summary>
        /// Hiding a page takes it out of its control's TabPages in this stub, unlike DevExpress,
        /// which keeps hidden pages in TabPages. Showing it puts it back at its old index, capped
        /// at the current count.
        /// </summary>
        public bool PageVisible
        {
            get => Parent != null || owner == null;
            set
            {
                if (value == PageVisible) return;
                if (!value)
                {
                    owner = Parent as XtraTabControl;
                    if (owner == null) return;
                    ownerIndex = owner.TabPages.IndexOf(this);
                    owner.TabPages.Remove(this);
                }
                else
                {
                    owner.TabPages.Insert(Math.Min(ownerIndex, owner.TabPages.Count), this);
                    owner = null;
                }
            }
        }

        public bool PageEnabled { get => Enabled; set => Enabled = value; }
    }
}
