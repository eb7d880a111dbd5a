// Stands in for DevExpress (DevExpress.XtraTab): a TabControl of XtraTabPages, with hideable pages and
// close buttons drawn in the headers. Written from the parts' calls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraTab
{
    public enum ClosePageButtonShowMode { Default, InAllTabPageHeaders, InActiveTabPageHeader, InTabControlHeader, InAllTabPagesAndTabControlHeader, InActiveTabPageAndTabControlHeader, InActiveTabPageHeaderAndOnMouseHover }
    public enum TabButtonShowMode { Default, Always, Never, WhenNeeded }

    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage page) { Page = page; }
        public XtraTabPage Page { get; private set; }
    }
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);
    /// <summary>
    /// Only Page is given; DevExpress's page change arguments also carry PrevPage.
    /// </summary>
    public class TabPageChangingEventArgs : TabPageChangedEventArgs
    {
        public TabPageChangingEventArgs(XtraTabPage page) : base(page) { }
        public bool Cancel { get; set; }
    }
    public delegate void TabPageChangingEventHandler(object sender, TabPageChangingEventArgs e);

    public class ClosePageButtonEventArgs : EventArgs
    {
        public ClosePageButtonEventArgs(XtraTabPage page) { Page = page; }
        public XtraTabPage Page { get; private set; }
    }

    public class XtraTabPage : TabPage
    {
        bool pageVisible = true;
        public XtraTabPage() { }
        public XtraTabPage(string text) : base(text) { }
        internal XtraTabControl Owner;
        public bool PageVisible { get { return pageVisible; } set { pageVisible = value; Owner?.TabPages.Sync(); } }
        public bool PageEnabled { get { return Enabled; } set { Enabled = value; } }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public Image Image { get; set; }
        /// <summary>
        /// ShowCloseButton, Image and Tooltip are stored but never read, so no page image, tooltip
        /// or per-page close-button setting shows here, unlike DevExpress.
        /// </summary>
        public DefaultBoolean ShowCloseButton { get; set; }
        public string Tooltip { get; set; }
    }

    /// <summary>All the pages of the control, the hidden ones too; the TabControl shows the visible ones.</summary>
    public class XtraTabPageCollection : IEnumerable<XtraTabPage>
    {
        readonly XtraTabControl owner; readonly List<XtraTabPage> pages = new List<XtraTabPage>();
        internal XtraTabPageCollection(XtraTabControl owner) { this.owner = owner; }
        public int Count { get { return pages.Count; } }
        public XtraTabPage this[int index] { get { return pages[index]; } }
        public XtraTabPage Add(XtraTabPage page) { Insert(pages.Count, page); return page; }
        public XtraTabPage Add(string text) { return Add(new XtraTabPage(text)); }
        public void AddRange(XtraTabPage[] items) { foreach (var p in items) Add(p); }
        public void Insert(int index, XtraTabPage page) { page.Owner = owner; pages.Insert(index, page); Sync(); }
        public void Remove(XtraTabPage page) { pages.Remove(page); Sync(); }
        public void RemoveAt(int index) { pages.RemoveAt(index); Sync(); }
        public void Clear() { pages.Clear(); Sync(); }
        public bool Contains(XtraTabPage page) { return pages.Contains(page); }
        public int IndexOf(XtraTabPage page) { return pages.IndexOf(page); }
        public IEnumerator<XtraTabPage> GetEnumerator() { return pages.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return pages.GetEnumerator(); }
        internal void Sync()
        {
            var shown = pages.Where(p => p.PageVisible).ToList();
            var current = owner.BaseTabPages.Cast<TabPage>().ToList();
            if (current.SequenceEqual(shown)) return;
            var sel = owner.SelectedTab;
            owner.Chosen = null;
            owner.SuspendLayout();
            foreach (var p in current) if (!shown.Contains(p)) owner.BaseTabPages.Remove(p);
            for (int i = 0; i < shown.Count; i++)
            {
                int at = owner.BaseTabPages.IndexOf(shown[i]);
                if (at == i) continue;
                if (at >= 0) owner.BaseTabPages.Remove(shown[i]);
                owner.BaseTabPages.Insert(i, shown[i]);
            }
            // the page selected before stays selected, unless the caller chose one meanwhile (ControlAdded's handlers do)
            var keep = owner.Chosen ?? sel;
            if (keep != null && owner.BaseTabPages.Contains(keep)) owner.SelectedTab = keep;
            owner.ResumeLayout();
        }
    }

    /// <summary>A TabControl holding XtraTabPages; SelectedPageChanged and CloseButtonClick fire as the user acts.</summary>
    public class XtraTabControl : TabControl, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        XtraTabPage previous; ClosePageButtonShowMode closeMode; DefaultBoolean showHeader = DefaultBoolean.Default;
        public XtraTabControl() { TabPages = new XtraTabPageCollection(this); }
        internal TabPageCollection BaseTabPages { get { return base.TabPages; } }
        public new XtraTabPageCollection TabPages { get; private set; }
        internal XtraTabPage Chosen;
        public XtraTabPage SelectedTabPage { get { return SelectedTab as XtraTabPage; } set { if (value != null && BaseTabPages.Contains(value)) SelectedTab = Chosen = value; } }
        public int SelectedTabPageIndex { get { return SelectedTabPage == null ? -1 : TabPages.IndexOf(SelectedTabPage); } set { if (value >= 0 && value < TabPages.Count) SelectedTabPage = TabPages[value]; } }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public TabButtonShowMode HeaderButtonsShowMode { get; set; }
        public DefaultBoolean ShowTabHeader
        {
            get { return showHeader; }
            // Setting True or Default after False does not bring the headers back, whereas
            // DevExpress shows them again.
            set { showHeader = value; if (value == DefaultBoolean.False) { base.Appearance = TabAppearance.FlatButtons; ItemSize = new Size(0, 1); SizeMode = TabSizeMode.Fixed; } }
        }
        public ClosePageButtonShowMode ClosePageButtonShowMode
        {
            get { return closeMode; }
            // Any mode other than Default draws a close box in every header, so
            // InActiveTabPageHeader and the control-header modes act alike here, unlike
            // DevExpress.
            set { closeMode = value; DrawMode = value == ClosePageButtonShowMode.Default ? TabDrawMode.Normal : TabDrawMode.OwnerDrawFixed; if (value != ClosePageButtonShowMode.Default) Padding = new Point(14, 3); }
        }
        public event TabPageChangedEventHandler SelectedPageChanged;
        public event TabPageChangingEventHandler SelectedPageChanging;
        public event EventHandler CloseButtonClick;
        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            base.OnSelecting(e);
            if (SelectedPageChanging == null) return;
            var c = new TabPageChangingEventArgs(e.TabPage as XtraTabPage);
            SelectedPageChanging(this, c); e.Cancel = c.Cancel;
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            var page = SelectedTabPage;
            if (page == previous) return;
            previous = page;
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(page));
        }
        Rectangle CloseBox(int index) { var r = GetTabRect(index); return new Rectangle(r.Right - 16, r.Top + (r.Height - 12) / 2, 12, 12); }
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            base.OnDrawItem(e);
            var page = BaseTabPages[e.Index];
            var r = GetTabRect(e.Index);
            TextRenderer.DrawText(e.Graphics, page.Text, Font, new Rectangle(r.X + 2, r.Y, r.Width - 18, r.Height), ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            var x = CloseBox(e.Index);
            TextRenderer.DrawText(e.Graphics, "×", Font, x, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (closeMode == ClosePageButtonShowMode.Default) return;
            for (int i = 0; i < BaseTabPages.Count; i++)
                if (CloseBox(i).Contains(e.Location)) { CloseButtonClick?.Invoke(this, new ClosePageButtonEventArgs(BaseTabPages[i] as XtraTabPage)); return; }
        }
    }
}
