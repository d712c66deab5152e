// Stand-in for the DevExpress WinForms controls, built on System.Windows.Forms.
// DevExpress.XtraTab: XtraTabControl on TabControl, XtraTabPage on TabPage; SelectedPageChanging
// can refuse the switch, SelectedPageChanged reports it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;

namespace DevExpress.XtraTab
{
    public enum TabHeaderLocation { Top = 0, Bottom, Left, Right }
    public enum TabButtonShowMode { Default = 0, Always, WhenNeeded, Never }

    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage PrevPage { get; private set; }
        public XtraTabPage Page { get; private set; }
    }
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);
    public class TabPageChangingEventArgs : TabPageChangedEventArgs
    {
        public TabPageChangingEventArgs(XtraTabPage prevPage, XtraTabPage page) : base(prevPage, page) { }
        public bool Cancel { get; set; }
    }
    public delegate void TabPageChangingEventHandler(object sender, TabPageChangingEventArgs e);

    public class PageAppearance
    {
        public AppearanceObject Header { get; } = new AppearanceObject();
        public AppearanceObject HeaderActive { get; } = new AppearanceObject();
        public AppearanceObject HeaderDisabled { get; } = new AppearanceObject();
        public AppearanceObject HeaderHotTracked { get; } = new AppearanceObject();
        public AppearanceObject PageClient { get; } = new AppearanceObject();
    }

    public class XtraTabPage : TabPage
    {
        bool pageVisible = true, pageEnabled = true;
        internal XtraTabControl OwnerTab;
        public XtraTabPage() { }
        public XtraTabPage(string text) : base(text) { }
        public PageAppearance Appearance { get; } = new PageAppearance();
        public string Tooltip { get { return ToolTipText; } set { ToolTipText = value; } }
        public Image Image { get; set; }
        public DefaultBoolean ShowCloseButton { get; set; }
        public XtraTabControl TabControl { get { return OwnerTab ?? Parent as XtraTabControl; } }
        /// <summary>A disabled page can't be picked and its header is greyed; the controls on it keep their own Enabled.</summary>
        public bool PageEnabled { get { return pageEnabled; } set { pageEnabled = value; TabControl?.Invalidate(); } }
        /// <summary>A page's Enabled is its PageEnabled (the code sets either).</summary>
        public new bool Enabled { get { return PageEnabled; } set { PageEnabled = value; } }
        /// <summary>A hidden page leaves the tab strip and comes back at its place; it stays in the control's TabPages,
        /// at its index, as the platform's does.</summary>
        public bool PageVisible
        {
            get { return pageVisible; }
            set
            {
                if (pageVisible == value) return;
                pageVisible = value;
                TabControl?.ShowPage(this);
            }
        }
        /// <summary>A page's Visible is its PageVisible (the code hides pages either way).</summary>
        public new bool Visible { get { return PageVisible; } set { PageVisible = value; } }
    }

    /// <summary>The pages of an XtraTabControl, hidden ones included (TabControl's own pages are the shown ones).</summary>
    public class XtraTabPageCollection : IEnumerable
    {
        readonly XtraTabControl owner;
        internal readonly List<XtraTabPage> All = new List<XtraTabPage>();
        internal XtraTabPageCollection(XtraTabControl owner) { this.owner = owner; }
        public int Count { get { return All.Count; } }
        public XtraTabPage this[int index] { get { return All[index]; } }
        public void Add(XtraTabPage page) { Insert(All.Count, page); }
        public XtraTabPage Add(string text) { var p = new XtraTabPage(text); Add(p); return p; }
        public void AddRange(XtraTabPage[] pages) { foreach (var p in pages) Add(p); }
        public void Insert(int index, XtraTabPage page)
        {
            if (page == null || All.Contains(page)) return;
            All.Insert(Math.Min(Math.Max(index, 0), All.Count), page);
            page.OwnerTab = owner;
            owner.ShowPage(page);
        }
        public void Remove(XtraTabPage page) { if (All.Remove(page)) owner.HidePage(page); }
        public void RemoveAt(int index) { Remove(All[index]); }
        public void Clear() { foreach (var p in All.ToArray()) Remove(p); }
        public bool Contains(XtraTabPage page) { return All.Contains(page); }
        public int IndexOf(XtraTabPage page) { return All.IndexOf(page); }
        public IEnumerator GetEnumerator() { return All.GetEnumerator(); }
    }

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        TabPage lastPage;
        bool reverting;
        bool moving;
        public XtraTabControl() { TabPages = new XtraTabPageCollection(this); DrawMode = TabDrawMode.OwnerDrawFixed; }
        /// <summary>The header of a disabled page is drawn greyed.</summary>
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            var page = e.Index >= 0 && e.Index < base.TabPages.Count ? base.TabPages[e.Index] as XtraTabPage : null;
            if (page != null) TextRenderer.DrawText(e.Graphics, page.Text, Font, e.Bounds, page.PageEnabled ? ForeColor : SystemColors.GrayText);
            base.OnDrawItem(e);
        }
        /// <summary>All the pages, hidden ones included, at the indexes the code gives them.</summary>
        public new XtraTabPageCollection TabPages { get; private set; }
        /// <summary>Puts page on the tab strip when it is visible (at its place among the pages shown), takes it off when not.</summary>
        internal void ShowPage(XtraTabPage page)
        {
            var shown = base.TabPages;
            if (!page.PageVisible || !TabPages.All.Contains(page)) { HidePage(page); return; }
            if (shown.Contains(page)) return;
            int at = 0;
            foreach (var p in TabPages.All) { if (p == page) break; if (shown.Contains(p)) at++; }
            moving = true;
            try { shown.Insert(at, page); } finally { moving = false; }
        }
        internal void HidePage(XtraTabPage page)
        {
            if (!base.TabPages.Contains(page)) return;
            moving = true;
            try { base.TabPages.Remove(page); } finally { moving = false; }
        }
        public PageAppearance AppearancePage { get; } = new PageAppearance();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public TabHeaderLocation HeaderLocation
        {
            get { return Alignment == TabAlignment.Bottom ? TabHeaderLocation.Bottom : Alignment == TabAlignment.Left ? TabHeaderLocation.Left : Alignment == TabAlignment.Right ? TabHeaderLocation.Right : TabHeaderLocation.Top; }
            set { Alignment = value == TabHeaderLocation.Bottom ? TabAlignment.Bottom : value == TabHeaderLocation.Left ? TabAlignment.Left : value == TabHeaderLocation.Right ? TabAlignment.Right : TabAlignment.Top; }
        }
        public DefaultBoolean ShowTabHeader { get; set; } = DefaultBoolean.Default;
        public TabButtonShowMode HeaderButtonsShowMode { get; set; }
        public bool MultiLine2 { get; set; }
        public event TabPageChangedEventHandler SelectedPageChanged;
        public event TabPageChangingEventHandler SelectedPageChanging;

        public XtraTabPage SelectedTabPage
        {
            get { return SelectedTab as XtraTabPage; }
            set { if (value != null && base.TabPages.Contains(value)) SelectedTab = value; }
        }
        public int SelectedTabPageIndex { get { return TabPages.IndexOf(SelectedTabPage); } set { if (value >= 0 && value < TabPages.Count) SelectedTabPage = TabPages[value]; } }

        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            base.OnSelecting(e);
            if (reverting || e.Cancel) return;
            var page = e.TabPage as XtraTabPage;
            if (page != null && !page.PageEnabled) { e.Cancel = true; return; }
            var a = new TabPageChangingEventArgs(lastPage as XtraTabPage, page);
            SelectedPageChanging?.Invoke(this, a);
            if (a.Cancel) e.Cancel = true;
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (reverting) return;
            var prev = lastPage as XtraTabPage;
            lastPage = SelectedTab;
            if (prev != null) DropUntouchedNewRows(prev);
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, SelectedTab as XtraTabPage));
        }
        /// <summary>The grids of the page left drop their untouched new row before the page change is reported, as leaving
        /// the row does (the platform's new-item row is no row of the list).</summary>
        static void DropUntouchedNewRows(Control parent)
        {
            foreach (Control c in parent.Controls)
            {
                if (c is XtraGrid.GridControl g) (g.MainView as XtraGrid.Views.Base.ColumnView)?.DropUntouchedNewRow();
                DropUntouchedNewRows(c);
            }
        }
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            // a page added to the controls directly joins the pages
            if (e.Control is XtraTabPage p) { p.OwnerTab = this; if (!moving && !TabPages.Contains(p)) TabPages.All.Add(p); }
            if (lastPage == null) lastPage = SelectedTab;
        }
        protected override void OnControlRemoved(ControlEventArgs e)
        {
            base.OnControlRemoved(e);
            if (!moving && e.Control is XtraTabPage p) TabPages.All.Remove(p);
        }
        public void BeginInit() { }
        public void EndInit() { lastPage = SelectedTab; }
    }
}
