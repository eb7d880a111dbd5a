// Stands in for DevExpress (DevExpress.XtraBars.Navigation, DevExpress.Utils.Animation): the tile
// navigation pane is a ToolStrip (buttons, and categories whose items and sub-items drop down); the
// navigation pane shows one page at a time. ElementClick fires when an element is clicked.
// Written from the parts' calls.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;

namespace DevExpress.Utils.Animation
{
    public enum Transitions { Fade, Push, Shape, SlideFade, Cover, Comb, Dissolve, Clock }
}

namespace DevExpress.XtraBars.Navigation
{
    public enum NavButtonAlignment { Default, Left, Right }
    public enum TileBarItemSize { Default, Medium, Wide }

    public class NavElementEventArgs : EventArgs
    {
        public NavElementEventArgs(NavElement element) { Element = element; }
        public NavElement Element { get; private set; }
    }
    public delegate void NavElementClickEventHandler(object sender, NavElementEventArgs e);

    public class NavElementImageOptions
    {
        readonly NavElement owner;
        internal NavElementImageOptions(NavElement owner) { this.owner = owner; }
        public Image Image { get { return owner.Glyph; } set { owner.Glyph = value; } }
        public DefaultBoolean AllowGlyphSkinning { get; set; }
        public NavButtonAlignment Alignment { get; set; }
    }

    public class DropDownOptions
    {
        public Color BeakColor { get; set; }
        public Color BackColor { get; set; }
        public int Height { get; set; }
    }

    /// <summary>The tile that stands for an element in its drop-down.</summary>
    public class TileNavTile : TileItem
    {
        public DropDownOptions DropDownOptions { get; } = new DropDownOptions();
        public TileBarItemSize ItemSize { get; set; }
        public DefaultBoolean AllowGlyphSkinning { get; set; }
    }

    /// <summary>A button, category, item or sub-item of a tile navigation pane.</summary>
    public class NavElement : Component, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        internal readonly List<ToolStripItem> Shown = new List<ToolStripItem>();
        string caption = ""; bool enabled = true, visible = true; Image glyph;
        public NavElement() { ImageOptions = new NavElementImageOptions(this); }
        public string Name { get; set; }
        public object Tag { get; set; }
        public string Caption { get { return caption; } set { caption = value ?? ""; foreach (var s in Shown) s.Text = caption; } }
        public Image Glyph { get { return glyph; } set { glyph = value; foreach (var s in Shown) s.Image = value; } }
        public NavElementImageOptions ImageOptions { get; private set; }
        public bool Enabled { get { return enabled; } set { enabled = value; ApplyState(); } }
        public bool Visible { get { return visible; } set { visible = value; ApplyState(); } }
        internal virtual bool ShownVisible { get { return visible; } }
        internal virtual bool ShownEnabled { get { return enabled; } }
        internal virtual bool ShownChecked { get { return false; } }
        internal void ApplyState() { foreach (var s in Shown) { s.Visible = ShownVisible; s.Enabled = ShownEnabled; if (s is ToolStripMenuItem m) m.Checked = ShownChecked; else if (s is ToolStripButton b) b.Checked = ShownChecked; } }
        public NavButtonAlignment Alignment { get; set; }
        public DefaultBoolean AllowGlyphSkinning { get; set; }
        public HorzAlignment GlyphAlignment { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHovered { get; } = new AppearanceObject();
        public AppearanceObject AppearanceSelected { get; } = new AppearanceObject();
        public SuperToolTip SuperTip { get; set; }
        public event NavElementClickEventHandler ElementClick;
        internal TileNavPane Pane;
        internal void RaiseClick()
        {
            var e = new NavElementEventArgs(this);
            ElementClick?.Invoke(this, e);
            Pane?.RaiseElementClick(e);
        }
        internal virtual ToolStripItem Create(bool inMenu)
        {
            ToolStripItem t = inMenu ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripButton();
            Setup(t);
            t.Click += (s, e) => RaiseClick();
            return t;
        }
        internal void Setup(ToolStripItem t)
        {
            t.Text = caption; t.Name = Name; t.Image = glyph; t.Enabled = ShownEnabled; t.Visible = ShownVisible; t.Tag = this;
            if (t is ToolStripMenuItem m) m.Checked = ShownChecked; else if (t is ToolStripButton b) b.Checked = ShownChecked;
            t.DisplayStyle = glyph != null && caption.Length > 0 ? ToolStripItemDisplayStyle.ImageAndText : glyph != null ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.Text;
            t.TextImageRelation = TextImageRelation.ImageBeforeText;
            t.AutoToolTip = false; t.ToolTipText = SuperTip?.ToString();
            if (Alignment == NavButtonAlignment.Right) t.Alignment = ToolStripItemAlignment.Right;
            Shown.Add(t);
        }
    }

    public class NavButton : NavElement { }

    public class TileNavElement : NavElement
    {
        public TileNavElement() { Tile.StateChanged += (s, e) => ApplyState(); }
        /// <summary>The tile stands for the element in drop-downs: hiding or disabling it hides or disables the element there.</summary>
        public TileNavTile Tile { get; } = new TileNavTile();
        internal override bool ShownVisible { get { return base.ShownVisible && Tile.Visible; } }
        internal override bool ShownEnabled { get { return base.ShownEnabled && Tile.Enabled; } }
        internal override bool ShownChecked { get { return Tile.Checked; } }
        public string TileText { get { return Tile.Text; } set { Tile.Text = value; } }
        public string GroupName { get; set; }
        public object OwnerCollection { get; set; }
        public DropDownOptions OptionsDropDown { get; } = new DropDownOptions();
    }

    public class TileNavSubItem : TileNavElement { }

    public class TileNavSubItemCollection : Collection<TileNavSubItem>
    {
        public void AddRange(TileNavSubItem[] items) { foreach (var i in items) Add(i); }
    }

    public class TileNavItem : TileNavElement
    {
        public TileNavSubItemCollection SubItems { get; } = new TileNavSubItemCollection();
        internal override ToolStripItem Create(bool inMenu)
        {
            if (SubItems.Count == 0) return base.Create(inMenu);
            var t = inMenu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
            Setup(t);
            t.Click += (s, e) => RaiseClick();
            foreach (var sub in SubItems) { sub.Pane = Pane; t.DropDownItems.Add(sub.Create(true)); }
            return t;
        }
    }

    public class TileNavItemCollection : Collection<TileNavItem>
    {
        public void AddRange(TileNavItem[] items) { foreach (var i in items) Add(i); }
    }

    public class TileNavCategory : TileNavElement
    {
        public TileNavItemCollection Items { get; } = new TileNavItemCollection();
        internal override ToolStripItem Create(bool inMenu)
        {
            var t = inMenu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
            Setup(t);
            t.Click += (s, e) => RaiseClick();
            foreach (var i in Items) { i.Pane = Pane; t.DropDownItems.Add(i.Create(true)); }
            return t;
        }
    }

    public class TileNavCategoryCollection : Collection<TileNavCategory>
    {
        public void AddRange(TileNavCategory[] items) { foreach (var i in items) Add(i); }
    }

    public class NavButtonCollection : Collection<NavElement>
    {
        internal event EventHandler Changed;
        protected override void InsertItem(int index, NavElement item) { base.InsertItem(index, item); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(this, EventArgs.Empty); }
        public void AddRange(NavElement[] items) { foreach (var i in items) Add(i); }
    }

    public class TileNavPaneDropDownOptions
    {
        public Color BackColor { get; set; }
        public int Height { get; set; }
    }

    /// <summary>A bar of navigation buttons; categories and items open their children as drop-down menus.</summary>
    public class TileNavPane : ToolStrip, ISupportInitialize
    {
        bool initializing;
        /// <summary>
        /// Unlike the DevExpress pane, which opens drop-downs of tiles, this stub shows categories
        /// and items as plain drop-down menus. It does not use OptionsPrimaryDropDown,
        /// OptionsSecondaryDropDown or ButtonPadding.
        /// </summary>
        public TileNavPane()
        {
            GripStyle = ToolStripGripStyle.Hidden;
            DefaultCategory = new TileNavCategory { Pane = this };
            Buttons.Changed += (s, e) => { if (!initializing) Rebuild(); };
            Appearance.Changed += (s, e) =>
            {
                if (Appearance.Options.UseBackColor) { BackColor = Appearance.BackColor; if (!Appearance.Options.UseForeColor) ForeColor = BackColor.GetBrightness() < 0.4f ? Color.White : SystemColors.ControlText; }
                if (Appearance.Options.UseForeColor) ForeColor = Appearance.ForeColor;
                if (Appearance.Options.UseFont) Font = Appearance.Font;
            };
        }
        public NavButtonCollection Buttons { get; } = new NavButtonCollection();
        public TileNavCategoryCollection Categories { get; } = new TileNavCategoryCollection();
        public TileNavCategory DefaultCategory { get; private set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public bool AllowGlyphSkinning { get; set; }
        public Padding ButtonPadding { get; set; }
        public TileNavPaneDropDownOptions OptionsPrimaryDropDown { get; } = new TileNavPaneDropDownOptions();
        public TileNavPaneDropDownOptions OptionsSecondaryDropDown { get; } = new TileNavPaneDropDownOptions();
        public event NavElementClickEventHandler ElementClick;
        internal void RaiseElementClick(NavElementEventArgs e) { ElementClick?.Invoke(this, e); }
        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; Rebuild(); }
        public void HideDropDownWindow()
        {
            foreach (ToolStripItem i in Items) if (i is ToolStripDropDownItem d && d.DropDown.Visible) d.HideDropDown();
        }
        void Rebuild()
        {
            Items.Clear();
            foreach (var b in Buttons) { b.Pane = this; Items.Add(b.Create(false)); }
            // Categories that are not buttons open from the pane's main button, the default category.
            var more = Categories.Where(c => !Buttons.Contains(c)).ToList();
            if (more.Count == 0) return;
            var main = new ToolStripDropDownButton(string.IsNullOrEmpty(DefaultCategory.Caption) ? "\u2261" : DefaultCategory.Caption) { AutoToolTip = false };
            foreach (var c in more) { c.Pane = this; main.DropDownItems.Add(c.Create(true)); }
            Items.Insert(0, main);
        }
    }

    // Navigation pane and pages
    public class SelectedPageChangedEventArgs : EventArgs
    {
        public SelectedPageChangedEventArgs(INavigationPageBase page) { Page = page; }
        public INavigationPageBase Page { get; private set; }
    }
    public delegate void SelectedPageChangedEventHandler(object sender, SelectedPageChangedEventArgs e);

    public interface INavigationPageBase { string Caption { get; set; } }

    public class PageProperties
    {
        /// <summary>
        /// Only stored: this stub's pane draws no collapse or expand buttons, while the DevExpress
        /// navigation pane shows them according to these settings.
        /// </summary>
        public bool ShowCollapseButton { get; set; } = true;
        public bool ShowExpandButton { get; set; } = true;
        public object AppearanceCaption { get; set; }
    }

    public class NavigationPageBase : Panel, INavigationPageBase
    {
        string caption = "";
        public NavigationPageBase() { Dock = DockStyle.Fill; }
        public string Caption { get { return caption; } set { caption = value ?? ""; CaptionChanged?.Invoke(this, EventArgs.Empty); } }
        public Image Image { get; set; }
        public PageProperties Properties { get; } = new PageProperties();
        /// <summary>
        /// PageVisible and PageEnabled are only stored, so BuildButtons adds a button for every
        /// page whatever their values. DevExpress hides the button of a page whose PageVisible is
        /// false and disables it when PageEnabled is false.
        /// </summary>
        public bool PageVisible { get; set; } = true;
        public bool PageEnabled { get; set; } = true;
        internal event EventHandler CaptionChanged;
    }

    public class NavigationPage : NavigationPageBase
    {
    }

    public class NavigationPageCollection : Collection<NavigationPageBase>
    {
        internal event EventHandler Changed;
        protected override void InsertItem(int index, NavigationPageBase item) { base.InsertItem(index, item); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(this, EventArgs.Empty); }
        public void AddRange(NavigationPageBase[] pages) { foreach (var p in pages) Add(p); }
    }

    /// <summary>Shows the selected page, with a button per page along its left side.</summary>
    public class NavigationPane : Panel, ISupportInitialize
    {
        readonly FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Left, Width = 130, FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoScroll = true };
        NavigationPageBase selected;
        public NavigationPane()
        {
            Controls.Add(buttons);
            Pages.Changed += (s, e) => BuildButtons();
        }
        public NavigationPageCollection Pages { get; } = new NavigationPageCollection();
        public PageProperties PageProperties { get; } = new PageProperties();
        /// <summary>
        /// AllowTransitionAnimation and TransitionType are only stored: SelectedPage switches pages
        /// at once, with no transition. DevExpress can animate page changes with the chosen
        /// TransitionType when animation is allowed.
        /// </summary>
        public DefaultBoolean AllowTransitionAnimation { get; set; }
        public DevExpress.Utils.Animation.Transitions TransitionType { get; set; }
        public Size RegularSize { get; set; }
        public NavigationPaneButtonAppearance AppearanceButton { get; } = new NavigationPaneButtonAppearance();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public event SelectedPageChangedEventHandler SelectedPageChanged;
        public INavigationPageBase SelectedPage
        {
            get { return selected; }
            set
            {
                var page = value as NavigationPageBase;
                if (page == selected) return;
                selected = page;
                foreach (var p in Pages) p.Visible = p == page;
                page?.BringToFront();
                foreach (Control b in buttons.Controls) b.Font = new Font(b.Font, b.Tag == page ? FontStyle.Bold : FontStyle.Regular);
                SelectedPageChanged?.Invoke(this, new SelectedPageChangedEventArgs(page));
            }
        }
        void BuildButtons()
        {
            buttons.Controls.Clear();
            foreach (var p in Pages)
            {
                var b = new Button { Text = p.Caption, Tag = p, Width = buttons.Width - 8, Height = 32, TextAlign = ContentAlignment.MiddleLeft, FlatStyle = FlatStyle.Flat };
                if (AppearanceButton.Normal.Options.UseFont) b.Font = AppearanceButton.Normal.Font;
                var page = p; b.Click += (s, e) => SelectedPage = page;
                p.CaptionChanged += (s, e) => b.Text = page.Caption;
                buttons.Controls.Add(b);
                if (p.Parent != this) Controls.Add(p);
                p.Visible = p == selected;
            }
            buttons.SendToBack();
        }
        public void BeginInit() { }
        public void EndInit() { BuildButtons(); if (selected != null) selected.BringToFront(); }
    }
    public class NavigationPaneButtonAppearance
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
    }
}
