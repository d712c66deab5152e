// Stand-in for the DevExpress WinForms controls, built on System.Windows.Forms.
// DevExpress.XtraTab: XtraTabControl on TabControl, XtraTabPage on TabPage; SelectedPageChanging
// can refuse the switch, SelectedPageChanged reports it.
using System;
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
        bool pageVisible = true;
        internal XtraTabControl OwnerTab;
        internal int HiddenIndex = -1;
        public XtraTabPage() { }
        public XtraTabPage(string text) : base(text) { }
        public PageAppearance Appearance { get; } = new PageAppearance();
        public string Tooltip { get { return ToolTipText; } set { ToolTipText = value; } }
        public Image Image { get; set; }
        public DefaultBoolean ShowCloseButton { get; set; }
        public XtraTabControl TabControl { get { return OwnerTab ?? Parent as XtraTabControl; } }
        /// <summary>A disabled page can't be picked; PageEnabled is the page's Enabled (the code sets either).</summary>
        public bool PageEnabled { get { return Enabled; } set { Enabled = value; } }
        /// <summary>A hidden page leaves the tab strip and comes back at its place.</summary>
        public bool PageVisible
        {
            get { return pageVisible; }
            set
            {
                if (pageVisible == value) return;
                pageVisible = value;
                var tc = TabControl;
                if (tc == null) return;
                OwnerTab = tc;
                if (!value) { HiddenIndex = tc.TabPages.IndexOf(this); tc.TabPages.Remove(this); }
                else
                {
                    int at = Math.Min(HiddenIndex < 0 ? tc.TabPages.Count : HiddenIndex, tc.TabPages.Count);
                    tc.TabPages.Insert(at, this);
                }
            }
        }
    }

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        TabPage lastPage;
        bool reverting;
        public XtraTabControl() { }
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
            set { if (value != null && TabPages.Contains(value)) SelectedTab = value; }
        }
        public int SelectedTabPageIndex { get { return SelectedIndex; } set { if (value >= 0 && value < TabPages.Count) SelectedIndex = value; } }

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
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, SelectedTab as XtraTabPage));
        }
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is XtraTabPage p) p.OwnerTab = this;
            if (lastPage == null) lastPage = SelectedTab;
        }
        public void BeginInit() { }
        public void EndInit() { lastPage = SelectedTab; }
    }
}
