// Stand-in for the DevExpress WinForms controls, built on System.Windows.Forms.
// DevExpress.XtraBars: a BarManager shows each Bar as a ToolStrip in the form's dock controls;
// bar items become tool strip buttons / drop-down menus and raise ItemClick; ItemShortcut keys work.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraBars
{
    public enum BarDockStyle { None = 0, Left = 1, Top = 2, Right = 3, Bottom = 4, Standalone = 5 }
    public enum BarItemPaintStyle { Standard = 0, Caption = 1, CaptionInMenu = 2, CaptionGlyph = 3 }
    public enum BarButtonStyle { Default = 0, Check = 1, DropDown = 2, CheckDropDown = 3 }
    [Flags] public enum BarLinkUserDefines { None = 0, Caption = 1, Glyph = 2, PaintStyle = 4, Width = 8, KeyTip = 16, LargeGlyph = 32 }
    public enum BarItemVisibility { Always = 0, Never = 1, OnlyInCustomizing = 2, OnlyInRuntime = 3 }

    public class BarShortcut
    {
        public BarShortcut() { Key = Keys.None; }
        public BarShortcut(Keys key) { Key = key; }
        public BarShortcut(Keys key1, Keys key2) { Key = key1; SecondKey = key2; }
        public Keys Key { get; private set; }
        public Keys SecondKey { get; private set; }
        public bool IsExist { get { return Key != Keys.None; } }
        public static BarShortcut Empty { get; } = new BarShortcut();
        public override string ToString() { return Key == Keys.None ? "" : new KeysConverter().ConvertToString(Key); }
    }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; private set; }
        public BarItemLink Link { get; private set; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    /// <summary>One place where an item shows (in a bar or a sub menu).</summary>
    public class BarItemLink
    {
        internal ToolStripItem UiItem;
        internal BarItemLink(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public BarItem Item { get; private set; }
        public bool BeginGroup { get; set; }
        public bool Visible { get { return Item.Visible; } set { Item.Visible = value; } }
        public string Caption { get { return Item.Caption; } }
        public BarItemPaintStyle PaintStyle { get; set; }
        public object Data { get; set; }
        public Rectangle Bounds { get { return UiItem == null ? Rectangle.Empty : UiItem.Bounds; } }
        public Rectangle ScreenBounds
        {
            get
            {
                if (UiItem?.Owner == null) return Rectangle.Empty;
                return UiItem.Owner.RectangleToScreen(UiItem.Bounds);
            }
        }
        public void Focus() { UiItem?.Select(); }
    }

    public class BarItemLinkCollection : IEnumerable<BarItemLink>, IEnumerable
    {
        internal readonly List<BarItemLink> Links = new List<BarItemLink>();
        public int Count { get { return Links.Count; } }
        public BarItemLink this[int index] { get { return Links[index]; } }
        public IEnumerator<BarItemLink> GetEnumerator() { return Links.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return Links.GetEnumerator(); }
    }

    /// <summary>How the designer lists the links of a bar or a sub item.</summary>
    public class LinkPersistInfo
    {
        public LinkPersistInfo() { }
        public LinkPersistInfo(BarItem item) { Item = item; }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefines, bool mostRecentlyUsed, BarItem item, bool beginGroup) { UserDefines = userDefines; MostRecentlyUsed = mostRecentlyUsed; Item = item; BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefines, BarItem item, string caption, bool beginGroup, bool visible, bool mostRecentlyUsed, int width, Image glyph, BarItemPaintStyle paintStyle)
        {
            UserDefines = userDefines; Item = item; Caption = caption; BeginGroup = beginGroup; Visible = visible; MostRecentlyUsed = mostRecentlyUsed; Width = width; Glyph = glyph; PaintStyle = paintStyle;
        }
        public BarItem Item { get; set; }
        public bool BeginGroup { get; set; }
        public BarLinkUserDefines UserDefines { get; set; }
        public bool MostRecentlyUsed { get; set; }
        public string Caption { get; set; } = "";
        public bool Visible { get; set; } = true;
        public int Width { get; set; }
        public Image Glyph { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
    }

    public class LinksInfo : CollectionBase
    {
        internal Action Changed;
        public LinkPersistInfo this[int index] { get { return (LinkPersistInfo)List[index]; } }
        public int Add(LinkPersistInfo info) { return List.Add(info); }
        public void AddRange(LinkPersistInfo[] infos) { foreach (var i in infos) List.Add(i); }
        protected override void OnInsertComplete(int index, object value) { Changed?.Invoke(); }
        protected override void OnRemoveComplete(int index, object value) { Changed?.Invoke(); }
        protected override void OnClearComplete() { Changed?.Invoke(); }
    }

    public class BarItemAppearance
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
        public AppearanceObject Disabled { get; } = new AppearanceObject();
    }
    public class BarItemImageOptions
    {
        internal BarItem Owner;
        Image image;
        public Image Image { get { return image; } set { image = value; Owner?.OnImageChanged(); } }
        public Image LargeImage { get; set; }
        public int ImageIndex { get; set; } = -1;
    }

    /// <summary>An item of a bar: caption, glyph, shortcut; clicking it raises ItemClick.</summary>
    public class BarItem : Component
    {
        string caption = "";
        bool visible = true, enabled = true;
        BarShortcut shortcut = BarShortcut.Empty;
        internal readonly List<BarItemLink> links = new List<BarItemLink>();
        public BarItem()
        {
            ImageOptions = new BarItemImageOptions { Owner = this };
        }
        public BarManager Manager { get; set; }
        public string Name { get; set; } = "";
        public int Id { get; set; } = -1;
        public object Tag { get; set; }
        public string Hint { get; set; } = "";
        public string Description { get; set; } = "";
        public BarItemImageOptions ImageOptions { get; private set; }
        public BarItemAppearance ItemAppearance { get; } = new BarItemAppearance();
        public BarItemAppearance ItemInMenuAppearance { get; } = new BarItemAppearance();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public BarItemPaintStyle PaintStyle { get; set; }
        public string AccessibleName { get; set; }
        public int Width { get; set; }
        public string Caption { get { return caption; } set { caption = value ?? ""; Refresh(); } }
        public Image Glyph { get { return ImageOptions.Image; } set { ImageOptions.Image = value; } }
        public Image LargeGlyph { get; set; }
        public int ImageIndex { get; set; } = -1;
        public bool Visible { get { return visible; } set { visible = value; Refresh(); } }
        public BarItemVisibility Visibility { get { return visible ? BarItemVisibility.Always : BarItemVisibility.Never; } set { Visible = value == BarItemVisibility.Always || value == BarItemVisibility.OnlyInRuntime; } }
        public bool Enabled { get { return enabled; } set { enabled = value; Refresh(); } }
        public BarShortcut ItemShortcut { get { return shortcut; } set { shortcut = value ?? BarShortcut.Empty; Refresh(); } }
        public BarItemLinkCollection Links { get { var c = new BarItemLinkCollection(); c.Links.AddRange(links); return c; } }
        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemPress;
        public event ItemClickEventHandler ItemDoubleClick;

        internal void OnImageChanged() { Refresh(); }

        /// <summary>Raises ItemClick (then the manager's) as a click on the item would.</summary>
        public virtual void PerformClick() { PerformClick(links.Count > 0 ? links[0] : null); }
        public virtual void PerformClick(BarItemLink link)
        {
            if (!enabled) return;
            OnClick(link);
        }
        protected virtual void OnClick(BarItemLink link) { RaiseItemClickOnly(link); }
        /// <summary>Raises the click events only (no check/down toggling of derived items).</summary>
        protected void RaiseItemClickOnly(BarItemLink link)
        {
            var e = new ItemClickEventArgs(this, link);
            ItemPress?.Invoke(this, e);
            ItemClick?.Invoke(this, e);
            Manager?.RaiseItemClick(this, e);
        }
        internal void RaiseDoubleClick(BarItemLink link) { ItemDoubleClick?.Invoke(this, new ItemClickEventArgs(this, link)); }

        /// <summary>The tool strip item that stands for one link of this item.</summary>
        internal virtual ToolStripItem CreateUiItem(BarItemLink link, bool inMenu)
        {
            ToolStripItem ui = inMenu ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripButton();
            ui.Click += (s, e) => { CloseOverflow(ui); PerformClick(link); };
            ui.DoubleClick += (s, e) => RaiseDoubleClick(link);
            return ui;
        }
        /// <summary>An item chosen from the bar's overflow list (its end arrow), or from a menu opened there, closes that list before it runs, as the
        /// platform's does: Mono left it drawn under the window the item opened, and it took that window's keys.</summary>
        static void CloseOverflow(ToolStripItem ui)
        {
            while (ui.Owner is ToolStripDropDown dd && dd.OwnerItem != null) ui = dd.OwnerItem;
            if (ui.Placement == ToolStripItemPlacement.Overflow) ui.Owner?.OverflowButton.HideDropDown();
        }
        internal virtual void UpdateUiItem(ToolStripItem ui, BarItemLink link, bool inMenu)
        {
            ui.Text = caption;
            ui.Image = Glyph;
            // a glyph with no pixel to show (a blank placeholder) counts as none: the item shows its caption
            var glyph = IsBlank(Glyph) ? null : Glyph;
            ui.Visible = visible;
            ui.Enabled = enabled;
            ui.ToolTipText = string.IsNullOrEmpty(Hint) ? caption + (shortcut.IsExist ? " (" + shortcut + ")" : "") : Hint;
            var style = link != null && link.PaintStyle != BarItemPaintStyle.Standard ? link.PaintStyle : PaintStyle;
            if (inMenu) ui.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
            else if (style == BarItemPaintStyle.CaptionGlyph || style == BarItemPaintStyle.Caption) ui.DisplayStyle = style == BarItemPaintStyle.Caption || glyph == null ? ToolStripItemDisplayStyle.Text : ToolStripItemDisplayStyle.ImageAndText;
            else ui.DisplayStyle = glyph == null ? ToolStripItemDisplayStyle.Text : ToolStripItemDisplayStyle.Image;
            if (ui is ToolStripMenuItem mi && shortcut.IsExist) mi.ShortcutKeyDisplayString = shortcut.ToString();
        }
        /// <summary>A small bitmap whose pixels are all transparent.</summary>
        static bool IsBlank(Image img)
        {
            var bmp = img as Bitmap;
            if (bmp == null || bmp.Width * bmp.Height > 4096) return false;
            for (int x = 0; x < bmp.Width; x++) for (int y = 0; y < bmp.Height; y++) if (bmp.GetPixel(x, y).A != 0) return false;
            return true;
        }
        public void Refresh()
        {
            // a menu's item (its owner a drop-down), not a bar's item that stands in the bar's overflow
            foreach (var l in links) if (l.UiItem != null) UpdateUiItem(l.UiItem, l, l.UiItem.Owner is ToolStripDropDown);
        }
        public void Reset() { }
        internal BarItemLink NewLink(bool beginGroup) { var l = new BarItemLink(this, beginGroup); links.Add(l); return l; }
        internal void ClearLinks() { links.Clear(); }
    }

    public class BarBaseButtonItem : BarItem
    {
        bool down;
        public int GroupIndex { get; set; }
        public bool AllowAllUp { get; set; }
        public bool Down
        {
            get { return down; }
            set
            {
                if (down == value) return;
                down = value;
                if (value && GroupIndex > 0 && Manager != null)
                    foreach (var other in Manager.Items.OfType<BarBaseButtonItem>()) if (other != this && other.GroupIndex == GroupIndex) other.Down = false;
                Refresh();
                OnDownChanged();
            }
        }
        public event ItemClickEventHandler DownChanged;
        protected virtual void OnDownChanged() { DownChanged?.Invoke(this, new ItemClickEventArgs(this, null)); }
        internal override void UpdateUiItem(ToolStripItem ui, BarItemLink link, bool inMenu)
        {
            base.UpdateUiItem(ui, link, inMenu);
            if (ui is ToolStripButton b) b.Checked = down;
            else if (ui is ToolStripMenuItem m) m.Checked = down;
        }
    }

    public class BarButtonItem : BarBaseButtonItem
    {
        public BarButtonItem() { }
        public BarButtonItem(BarManager manager, string caption) { Caption = caption; manager?.Items.Add(this); }
        public BarButtonStyle ButtonStyle { get; set; }
        public bool ActAsDropDown { get; set; }
        public PopupMenu DropDownControl { get; set; }
        public bool DropDownEnabled { get; set; } = true;
        protected override void OnClick(BarItemLink link)
        {
            if (ButtonStyle == BarButtonStyle.Check || ButtonStyle == BarButtonStyle.CheckDropDown)
            {
                if (!Down) Down = true; else if (GroupIndex == 0 || AllowAllUp) Down = false;
            }
            base.OnClick(link);
        }
    }

    public class BarCheckItem : BarBaseButtonItem
    {
        public BarCheckItem() { }
        public BarCheckItem(BarManager manager, bool check) { Checked = check; manager?.Items.Add(this); }
        public bool Checked { get { return Down; } set { Down = value; } }
        public CheckBoxVisibility CheckBoxVisibility { get; set; }
        public event ItemClickEventHandler CheckedChanged;
        protected override void OnDownChanged() { base.OnDownChanged(); CheckedChanged?.Invoke(this, new ItemClickEventArgs(this, null)); }
        protected override void OnClick(BarItemLink link)
        {
            if (GroupIndex == 0 || !Checked || AllowAllUp) Checked = !Checked;
            base.OnClick(link);
        }
    }
    public enum CheckBoxVisibility { None = 0, BeforeText = 1, AfterText = 2 }

    public class BarStaticItem : BarItem
    {
        public bool AutoSize2 { get; set; }
        public StringAlignment TextAlignment { get; set; }
        internal override ToolStripItem CreateUiItem(BarItemLink link, bool inMenu) { return new ToolStripLabel(); }
    }

    /// <summary>A drop-down menu of links (LinksPersistInfo / AddItem).</summary>
    public class BarSubItem : BarItem
    {
        internal readonly List<BarItemLink> subLinks = new List<BarItemLink>();
        public BarSubItem() { LinksPersistInfo = new LinksInfo { Changed = () => Manager?.Rebuild() }; }
        public BarSubItem(BarManager manager, string caption) : this() { Caption = caption; manager?.Items.Add(this); }
        public LinksInfo LinksPersistInfo { get; private set; }
        public BarItemLinkCollection ItemLinks { get { var c = new BarItemLinkCollection(); c.Links.AddRange(subLinks); return c; } }
        public event EventHandler Popup;
        public event EventHandler CloseUp;
        public BarItemLink AddItem(BarItem item) { LinksPersistInfo.Add(new LinkPersistInfo(item)); return item.links.LastOrDefault(); }
        public void AddItems(BarItem[] items) { foreach (var i in items) LinksPersistInfo.Add(new LinkPersistInfo(i)); }
        public void ClearLinks() { LinksPersistInfo.Clear(); }
        internal override ToolStripItem CreateUiItem(BarItemLink link, bool inMenu)
        {
            ToolStripDropDownItem dd = inMenu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
            dd.DropDownOpening += (s, e) => Popup?.Invoke(this, EventArgs.Empty);
            dd.DropDownClosed += (s, e) => CloseUp?.Invoke(this, EventArgs.Empty);
            subLinks.Clear();
            foreach (LinkPersistInfo info in LinksPersistInfo)
            {
                if (info.Item == null) continue;
                if (info.BeginGroup && dd.DropDownItems.Count > 0) dd.DropDownItems.Add(new ToolStripSeparator());
                var sub = info.Item.NewLink(info.BeginGroup);
                sub.PaintStyle = info.PaintStyle;
                subLinks.Add(sub);
                var ui = info.Item.CreateUiItem(sub, true);
                sub.UiItem = ui;
                info.Item.UpdateUiItem(ui, sub, true);
                dd.DropDownItems.Add(ui);
            }
            return dd;
        }
    }

    public class BarLinkContainerItem : BarSubItem { }

    public class BarOptions
    {
        public bool UseWholeRow { get; set; }
        public bool DrawDragBorder { get; set; } = true;
        public bool DisableClose { get; set; }
        public bool AllowQuickCustomization { get; set; } = true;
        public bool MultiLine { get; set; }
        public bool AllowRename { get; set; }
        public bool DisableCustomization { get; set; }
        public bool DrawSizeGrip { get; set; }
        public bool RotateWhenVertical { get; set; } = true;
        public bool Hidden { get; set; }
    }

    /// <summary>A tool bar. Its links come from LinksPersistInfo; it shows as a ToolStrip.</summary>
    public class Bar : Component
    {
        bool visible = true;
        string text = "";
        internal ToolStrip Strip;
        internal readonly List<BarItemLink> links = new List<BarItemLink>();
        public Bar() { LinksPersistInfo = new LinksInfo { Changed = () => Manager?.Rebuild() }; }
        public Bar(BarManager manager) : this() { manager?.Bars.Add(this); }
        public Bar(BarManager manager, string name) : this(manager) { BarName = name; }
        public BarManager Manager { get; internal set; }
        public string BarName { get; set; } = "";
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; } = BarDockStyle.Top;
        public Point FloatLocation { get; set; }
        public int Offset { get; set; }
        public BarOptions OptionsBar { get; } = new BarOptions();
        public LinksInfo LinksPersistInfo { get; private set; }
        public BarItemLinkCollection ItemLinks { get { var c = new BarItemLinkCollection(); c.Links.AddRange(links); return c; } }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public BarAndDockingController Controller { get; set; }
        public string Text { get { return text; } set { text = value ?? ""; if (Strip != null) Strip.Text = text; } }
        public bool Visible { get { return visible; } set { visible = value; if (Strip != null) { Strip.Visible = value; Manager?.LayoutDocks(); } } }
        public bool IsMainMenu { get { return Manager != null && Manager.MainMenu == this; } }
        public BarItemLink AddItem(BarItem item) { LinksPersistInfo.Add(new LinkPersistInfo(item)); return item.links.LastOrDefault(); }
        public void AddItems(BarItem[] items) { foreach (var i in items) LinksPersistInfo.Add(new LinkPersistInfo(i)); }
        public void ApplyDockRowCol() { }
        public void ClearLinks() { LinksPersistInfo.Clear(); }

        internal ToolStrip BuildStrip()
        {
            Strip = IsMainMenu ? new MenuStrip() : new BarStrip();
            Strip.Text = text;
            Strip.GripStyle = ToolStripGripStyle.Hidden;
            Strip.Dock = System.Windows.Forms.DockStyle.Top;
            Strip.CanOverflow = true;
            Strip.Visible = visible;
            Strip.ShowItemToolTips = true;
            Appearance.ApplyTo(Strip);
            links.Clear();
            foreach (LinkPersistInfo info in LinksPersistInfo)
            {
                if (info.Item == null) continue;
                if (info.BeginGroup && Strip.Items.Count > 0) Strip.Items.Add(new ToolStripSeparator());
                var link = info.Item.NewLink(info.BeginGroup);
                link.PaintStyle = info.PaintStyle;
                links.Add(link);
                var ui = info.Item.CreateUiItem(link, IsMainMenu);
                link.UiItem = ui;
                info.Item.UpdateUiItem(ui, link, false);
                Strip.Items.Add(ui);
            }
            return Strip;
        }
    }

    /// <summary>A bar's tool strip. Under Mono an item that the strip, grown, takes back from its overflow is placed on
    /// the strip and then, as it leaves the overflow's drop-down, placed again by that drop-down, over the first items
    /// (a click there finds those): the strip then lays its items out once more.</summary>
    sealed class BarStrip : ToolStrip
    {
        protected override void OnLayout(LayoutEventArgs e)
        {
            var overflow = Items.Cast<ToolStripItem>().Where(i => i.Placement == ToolStripItemPlacement.Overflow).ToList();
            base.OnLayout(e);
            if (overflow.Any(i => i.Placement == ToolStripItemPlacement.Main)) base.OnLayout(e);
        }
    }

    public class Bars : CollectionBase
    {
        internal BarManager Owner;
        public Bar this[int index] { get { return (Bar)List[index]; } }
        public Bar this[string name] { get { foreach (Bar b in List) if (b.BarName == name) return b; return null; } }
        public int Add(Bar bar) { return List.Add(bar); }
        public void AddRange(Bar[] bars) { foreach (var b in bars) List.Add(b); }
        public bool Contains(Bar bar) { return List.Contains(bar); }
        public void Remove(Bar bar) { List.Remove(bar); }
        protected override void OnInsertComplete(int index, object value) { ((Bar)value).Manager = Owner; Owner?.Rebuild(); }
        protected override void OnRemoveComplete(int index, object value) { Owner?.Rebuild(); }
    }

    public class BarItems : CollectionBase, IEnumerable<BarItem>
    {
        internal BarManager Owner;
        public BarItem this[int index] { get { return (BarItem)List[index]; } }
        public BarItem this[string name] { get { foreach (BarItem b in List) if (b.Name == name) return b; return null; } }
        public int Add(BarItem item) { return List.Add(item); }
        public void AddRange(BarItem[] items) { foreach (var i in items) List.Add(i); }
        public bool Contains(BarItem item) { return List.Contains(item); }
        public void Remove(BarItem item) { List.Remove(item); }
        public int IndexOf(BarItem item) { return List.IndexOf(item); }
        protected override void OnInsertComplete(int index, object value) { ((BarItem)value).Manager = Owner; }
        IEnumerator<BarItem> IEnumerable<BarItem>.GetEnumerator() { foreach (BarItem b in List) yield return b; }
    }

    public class BarDockControls : CollectionBase
    {
        internal BarManager Owner;
        public BarDockControl this[int index] { get { return (BarDockControl)List[index]; } }
        public int Add(BarDockControl c) { return List.Add(c); }
        public void AddRange(BarDockControl[] cs) { foreach (var c in cs) List.Add(c); }
        protected override void OnInsertComplete(int index, object value) { ((BarDockControl)value).Manager = Owner; }
    }

    /// <summary>The strip along one side of the form that holds the bars docked there.</summary>
    public class BarDockControl : Panel
    {
        public BarDockControl() { Height = 0; Width = 0; TabStop = false; }
        public BarManager Manager { get; set; }
        public BarDockStyle DockStyle
        {
            get { return Dock == System.Windows.Forms.DockStyle.Top ? BarDockStyle.Top : Dock == System.Windows.Forms.DockStyle.Bottom ? BarDockStyle.Bottom : Dock == System.Windows.Forms.DockStyle.Left ? BarDockStyle.Left : Dock == System.Windows.Forms.DockStyle.Right ? BarDockStyle.Right : BarDockStyle.None; }
        }
        public bool IsVertical { get { return Dock == System.Windows.Forms.DockStyle.Left || Dock == System.Windows.Forms.DockStyle.Right; } }
    }

    public class BarAndDockingController : Component
    {
        public BarAndDockingController() { }
        public BarAndDockingController(IContainer container) { container?.Add(this); }
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel();
        public object AppearancesBar { get; set; }
        public object PropertiesBar { get; set; }
    }

    public class BarManagerCategory
    {
        public BarManagerCategory() { }
        public BarManagerCategory(string name, Guid guid) { Name = name; Guid = guid; }
        public string Name { get; set; }
        public Guid Guid { get; set; }
    }

    /// <summary>Holds the bars and items of a form and shows them on it.</summary>
    public class BarManager : Component, ISupportInitialize
    {
        Control form;
        int initCount;
        bool built;
        public BarManager()
        {
            Bars = new Bars { Owner = this };
            Items = new BarItems { Owner = this };
            DockControls = new BarDockControls { Owner = this };
        }
        public BarManager(IContainer container) : this() { container?.Add(this); }
        public Bars Bars { get; private set; }
        public BarItems Items { get; private set; }
        public BarDockControls DockControls { get; private set; }
        public List<BarManagerCategory> Categories { get; } = new List<BarManagerCategory>();
        public bool AllowCustomization { get; set; } = true;
        public bool AllowQuickCustomization { get; set; } = true;
        public bool AllowShowToolbarsPopup { get; set; } = true;
        public bool AllowMoveBarOnToolbar { get; set; } = true;
        public bool ShowFullMenus { get; set; }
        public bool ShowScreenTipsInToolbars { get; set; } = true;
        public int MaxItemId { get; set; }
        public object Images { get; set; }
        public object LargeImages { get; set; }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public BarAndDockingController Controller { get; set; }
        public Utils.ToolTipController ToolTipController { get; set; }
        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemPress;
        internal void RaiseItemClick(BarItem item, ItemClickEventArgs e) { ItemPress?.Invoke(this, e); ItemClick?.Invoke(this, e); }

        /// <summary>The form (or control) the bars are shown on.</summary>
        public Control Form
        {
            get { return form; }
            set
            {
                if (form == value) return;
                if (form != null) { form.HandleCreated -= OnFormHandleCreated; if (form is Form f0) f0.KeyDown -= OnFormKeyDown; }
                if (filter != null) { Application.RemoveMessageFilter(filter); filter = null; }
                form = value;
                if (form != null)
                {
                    form.HandleCreated += OnFormHandleCreated;
                    if (form is Form f) { f.KeyPreview = true; f.KeyDown += OnFormKeyDown; }
                    filter = new ShortcutFilter(this);
                    Application.AddMessageFilter(filter);
                    form.Disposed += (s, e) => { if (filter != null) { Application.RemoveMessageFilter(filter); filter = null; } };
                }
                if (initCount == 0) Rebuild();
            }
        }
        void OnFormHandleCreated(object sender, EventArgs e) { if (!built) Rebuild(); }

        ShortcutFilter filter;
        /// <summary>Catches item shortcut keys before the focused control does (a grid keeps F2 for
        /// itself otherwise), for keys typed in the manager's form.</summary>
        sealed class ShortcutFilter : IMessageFilter
        {
            const int WM_KEYDOWN = 0x100, WM_SYSKEYDOWN = 0x104;
            readonly BarManager owner;
            public ShortcutFilter(BarManager owner) { this.owner = owner; }
            public bool PreFilterMessage(ref Message m)
            {
                if (m.Msg != WM_KEYDOWN && m.Msg != WM_SYSKEYDOWN) return false;
                var f = owner.form;
                if (f == null || f.IsDisposed) return false;
                var target = Control.FromChildHandle(m.HWnd) ?? Control.FromHandle(m.HWnd);
                if (target == null) return false;
                var tf = target.FindForm();
                if (tf != f && target != f) return false;
                var key = (Keys)((int)(long)m.WParam & 0xFFFF) | Control.ModifierKeys;
                return owner.ProcessShortcut(key);
            }
        }

        /// <summary>F-keys and other item shortcuts: the first visible, enabled item with the key is clicked.</summary>
        void OnFormKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Handled) return;
            foreach (BarItem item in Items)
            {
                if (item.ItemShortcut.IsExist && item.ItemShortcut.Key == e.KeyData && item.Visible && item.Enabled)
                {
                    e.Handled = true;
                    e.SuppressKeyPress = true;
                    item.PerformClick();
                    return;
                }
            }
        }
        public bool ProcessShortcut(Keys keyData)
        {
            var e = new KeyEventArgs(keyData); OnFormKeyDown(form, e); return e.Handled;
        }

        public void BeginInit() { initCount++; }
        public void EndInit() { if (initCount > 0) initCount--; if (initCount == 0) Rebuild(); }
        public void BeginUpdate() { initCount++; }
        public void EndUpdate() { EndInit(); }

        /// <summary>Builds the tool strips of all bars again and puts them in the dock controls.</summary>
        public void Rebuild()
        {
            if (initCount > 0 || form == null) return;
            built = true;
            foreach (BarItem i in Items) i.ClearLinks();
            foreach (Bar b in Bars) { if (b.Strip != null) { b.Strip.Parent?.Controls.Remove(b.Strip); b.Strip.Dispose(); b.Strip = null; } b.Manager = this; }
            EnsureDockControls();
            foreach (Bar b in Bars.Cast<Bar>().OrderBy(x => x.DockRow).ThenBy(x => x.DockCol))
            {
                var dock = DockFor(b.DockStyle);
                var strip = b.BuildStrip();
                if (dock == null) continue;
                if (dock.IsVertical) { strip.Dock = System.Windows.Forms.DockStyle.Left; strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow; }
                dock.Controls.Add(strip);
                strip.BringToFront();
            }
            LayoutDocks();
        }

        void EnsureDockControls()
        {
            if (DockControls.Count == 0 && form != null)
            {
                foreach (var d in new[] { DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right })
                {
                    var c = new BarDockControl { Dock = d };
                    DockControls.Add(c);
                    form.Controls.Add(c);
                }
            }
            var order = new[] { DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right };
            for (int i = 0; i < DockControls.Count && i < 4; i++)
                if (DockControls[i].Dock == DockStyle.None) DockControls[i].Dock = order[i];
        }

        BarDockControl DockFor(BarDockStyle s)
        {
            var d = s == BarDockStyle.Bottom ? DockStyle.Bottom : s == BarDockStyle.Left ? DockStyle.Left : s == BarDockStyle.Right ? DockStyle.Right : DockStyle.Top;
            foreach (BarDockControl c in DockControls) if (c.Dock == d) return c;
            return null;
        }

        internal void LayoutDocks()
        {
            foreach (BarDockControl c in DockControls)
            {
                int size = 0;
                foreach (Control s in c.Controls) if (s.Visible || !s.IsHandleCreated) if (s is ToolStrip ts && (ts.Items.Count > 0)) size += c.IsVertical ? s.PreferredSize.Width : s.PreferredSize.Height;
                if (c.IsVertical) c.Width = size; else c.Height = size;
            }
        }

        public BarItem GetItemByName(string name) { return Items[name]; }
        public int GetNewItemId() { return ++MaxItemId; }
        public void ForceInitialize() { Rebuild(); }
        public void ForceLinkCreate() { Rebuild(); }
        public void SetPopupContextMenu(Control control, PopupMenu menu) { if (control != null && menu != null) control.ContextMenuStrip = menu.BuildMenu(); }
        protected override void Dispose(bool disposing)
        {
            if (disposing) { Form = null; if (filter != null) Application.RemoveMessageFilter(filter); filter = null; foreach (Bar b in Bars) b.Strip?.Dispose(); }
            base.Dispose(disposing);
        }
    }

    /// <summary>A context menu of bar items.</summary>
    public class PopupMenu : Component
    {
        ContextMenuStrip menu;
        public PopupMenu() { LinksPersistInfo = new LinksInfo(); }
        public PopupMenu(IContainer container) : this() { container?.Add(this); }
        public PopupMenu(BarManager manager) : this() { Manager = manager; }
        public BarManager Manager { get; set; }
        public string Name { get; set; } = "";
        public LinksInfo LinksPersistInfo { get; private set; }
        public BarItemLinkCollection ItemLinks
        {
            get { var c = new BarItemLinkCollection(); foreach (LinkPersistInfo i in LinksPersistInfo) if (i.Item != null) c.Links.AddRange(i.Item.links); return c; }
        }
        public event CancelEventHandler BeforePopup;
        public event EventHandler Popup;
        public event EventHandler CloseUp;
        public BarItemLink AddItem(BarItem item) { LinksPersistInfo.Add(new LinkPersistInfo(item)); return null; }
        public void AddItems(BarItem[] items) { foreach (var i in items) AddItem(i); }
        public void ClearLinks() { LinksPersistInfo.Clear(); }
        internal ContextMenuStrip BuildMenu()
        {
            menu?.Dispose();
            menu = new ContextMenuStrip();
            menu.Opening += (s, e) => { var c = new CancelEventArgs(); BeforePopup?.Invoke(this, c); e.Cancel = c.Cancel; if (!c.Cancel) Popup?.Invoke(this, EventArgs.Empty); };
            menu.Closed += (s, e) => CloseUp?.Invoke(this, EventArgs.Empty);
            foreach (LinkPersistInfo info in LinksPersistInfo)
            {
                if (info.Item == null) continue;
                if (info.BeginGroup && menu.Items.Count > 0) menu.Items.Add(new ToolStripSeparator());
                var link = info.Item.NewLink(info.BeginGroup);
                var ui = info.Item.CreateUiItem(link, true);
                link.UiItem = ui;
                info.Item.UpdateUiItem(ui, link, true);
                menu.Items.Add(ui);
            }
            return menu;
        }
        public void ShowPopup(Point screenPosition) { BuildMenu().Show(screenPosition); }
        public void ShowPopup(BarManager manager, Point screenPosition) { Manager = manager; ShowPopup(screenPosition); }
        public void HidePopup() { menu?.Close(); }
        public bool Visible { get { return menu != null && menu.Visible; } }
        protected override void Dispose(bool disposing) { if (disposing) menu?.Dispose(); base.Dispose(disposing); }
    }
}

namespace DevExpress.XtraBars.Docking
{
    public enum DockingStyle { Float = 0, Top, Bottom, Left, Right, Fill }
}
