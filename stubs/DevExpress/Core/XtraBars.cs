// Stands in for DevExpress (DevExpress.XtraBars, .Alerter): bar manager, bars, items and popup menus.
// Bars become Windows Forms tool strips inside their dock controls; a click raises ItemClick on the item
// and on its manager. Written from the parts' calls.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarDockStyle { None, Left, Top, Right, Bottom, Standalone }
    public enum BarItemPaintStyle { Standard, Caption, CaptionGlyph, CaptionInMenu }
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime }
    public enum BarItemLinkAlignment { Default, Left, Right, Near, Far }
    public enum BarButtonStyle { Default, Check, DropDown, CheckDropDown }
    [Flags] public enum BarLinkUserDefines { None = 0, Caption = 1, PaintStyle = 2, Glyph = 4, Width = 8, KeyTip = 16 }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; private set; }
        public BarItemLink Link { get; private set; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class BarItemImageOptions
    {
        readonly BarItem owner;
        internal BarItemImageOptions(BarItem owner) { this.owner = owner; }
        public Image Image { get { return owner.Glyph; } set { owner.Glyph = value; } }
        public Image LargeImage { get { return owner.LargeGlyph; } set { owner.LargeGlyph = value; } }
        public int ImageIndex { get { return owner.ImageIndex; } set { owner.ImageIndex = value; } }
        public int LargeImageIndex { get { return owner.LargeImageIndex; } set { owner.LargeImageIndex = value; } }
        public bool AllowGlyphSkinning { get; set; }
        public DevExpress.Utils.Svg.SvgImage SvgImage { get; set; }
    }

    public class BarItemAppearance
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
        public AppearanceObject Disabled { get; } = new AppearanceObject();
    }

    /// <summary>The link of an item placed in a bar, sub-menu or popup menu.</summary>
    public class BarItemLink
    {
        internal BarItemLink(BarItem item, object owner, bool beginGroup) { Item = item; Owner = owner; BeginGroup = beginGroup; }
        public BarItem Item { get; private set; }
        internal object Owner;
        public BarItem OwnerItem { get { return Owner as BarItem; } }
        public bool BeginGroup { get; set; }
        string caption;
        public string Caption { get { return caption ?? Item.Caption; } set { caption = value; } }
        public bool Visible { get; set; } = true;
        public BarItemPaintStyle PaintStyle { get; set; }
        public int Width { get; set; }
        public object Data { get; set; }
    }

    public class BarItemLinkCollection : Collection<BarItemLink>
    {
        internal object Owner;
        internal event EventHandler Changed;
        internal BarItemLinkCollection(object owner) { Owner = owner; }
        protected override void InsertItem(int index, BarItemLink item) { base.InsertItem(index, item); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(this, EventArgs.Empty); }
        public BarItemLink Add(BarItem item) { return Add(item, false); }
        public BarItemLink Add(BarItem item, bool beginGroup) { var l = new BarItemLink(item, Owner, beginGroup); if (item.Holder == null) item.Holder = Owner; Add(l); return l; }
        public BarItemLink Insert(int index, BarItem item) { var l = new BarItemLink(item, Owner, false); Insert(index, l); return l; }
        public void Remove(BarItem item) { foreach (var l in this.Where(x => x.Item == item).ToList()) Remove(l); }
    }

    /// <summary>What the designer records for a link: the item and its settings.</summary>
    public class LinkPersistInfo
    {
        public LinkPersistInfo() { }
        public LinkPersistInfo(BarItem item) { Item = item; }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, BarItemPaintStyle paintStyle) { UserDefine = userDefine; Item = item; PaintStyle = paintStyle; }
        /// <summary>
        /// The mostRecentlyUsed and glyph arguments are dropped by this stub, so the link built
        /// from this info never gets them, unlike DevExpress, which keeps both as settings of the
        /// recorded link.
        /// </summary>
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool visible, bool mostRecentlyUsed, int width, Image glyph, BarItemPaintStyle paintStyle)
        { UserDefine = userDefine; Item = item; Caption = caption; BeginGroup = beginGroup; Visible = visible; Width = width; PaintStyle = paintStyle; }
        public BarItem Item { get; set; }
        public bool BeginGroup { get; set; }
        internal BarLinkUserDefines UserDefine { get; set; }
        public string Caption { get; set; }
        public bool Visible { get; set; } = true;
        public int Width { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
    }

    public class LinksInfo : Collection<LinkPersistInfo>
    {
        readonly BarItemLinkCollection links;
        internal LinksInfo(BarItemLinkCollection links) { this.links = links; }
        public void AddRange(LinkPersistInfo[] infos)
        {
            foreach (var i in infos)
            {
                Add(i);
                if (i.Item == null) continue;
                var l = links.Add(i.Item, i.BeginGroup);
                if ((i.UserDefine & BarLinkUserDefines.Caption) != 0) l.Caption = i.Caption;
                l.Visible = i.Visible; l.PaintStyle = i.PaintStyle;
            }
        }
    }

    /// <summary>An item of a bar or menu.</summary>
    public class BarItem : Component
    {
        internal readonly List<ToolStripItem> Shown = new List<ToolStripItem>();
        string caption = ""; bool enabled = true; BarItemVisibility visibility; Image glyph;
        public BarItem() { ImageOptions = new BarItemImageOptions(this); }
        public BarManager Manager { get; set; }
        public string Name { get; set; }
        public int Id { get; set; }
        public object Tag { get; set; }
        public string Caption { get { return caption; } set { caption = value ?? ""; foreach (var s in Shown) s.Text = caption; } }
        public string Hint { get; set; }
        public bool Enabled { get { return enabled; } set { enabled = value; foreach (var s in Shown) s.Enabled = value; } }
        public BarItemVisibility Visibility { get { return visibility; } set { visibility = value; foreach (var s in Shown) s.Visible = value != BarItemVisibility.Never && value != BarItemVisibility.OnlyInCustomizing; } }
        public Image Glyph { get { return glyph; } set { glyph = value; foreach (var s in Shown) s.Image = value; } }
        public Image LargeGlyph { get; set; }
        public int ImageIndex { get; set; } = -1;
        public int LargeImageIndex { get; set; } = -1;
        public BarItemImageOptions ImageOptions { get; private set; }
        public SuperToolTip SuperTip { get; set; }
        public BarItemLinkAlignment Alignment { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
        public bool AllowGlyphSkinning { get; set; }
        public BarItemAppearance ItemAppearance { get; } = new BarItemAppearance();
        public int Width { get; set; }
        public string Description { get; set; }
        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemDoubleClick;
        internal void RaiseClick(BarItemLink link)
        {
            var e = new ItemClickEventArgs(this, link);
            ItemClick?.Invoke(this, e);
            FindManager(link?.Owner)?.RaiseItemClick(e);
        }
        internal void RaiseDoubleClick(BarItemLink link) { ItemDoubleClick?.Invoke(this, new ItemClickEventArgs(this, link)); FindManager(link?.Owner)?.RaiseItemDoubleClick(new ItemClickEventArgs(this, link)); }
        /// <summary>The bar, menu or item this item was first placed in (for items made in code, which have no manager of their own).</summary>
        internal object Holder;
        /// <summary>The manager of the item, else of the menu, bar or item that holds it.</summary>
        internal BarManager FindManager(object owner)
        {
            if (Manager != null) return Manager;
            for (int depth = 0; owner != null && depth < 16; depth++)
            {
                if (owner is PopupMenu p) return p.Manager;
                if (owner is Bar b) return b.Manager;
                if (owner is BarItem i) { if (i.Manager != null) return i.Manager; owner = i.Holder; } else break;
            }
            return null;
        }

        internal virtual ToolStripItem Create(BarItemLink link, bool inMenu)
        {
            ToolStripItem t = inMenu ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripButton();
            Setup(t, link);
            t.Click += (s, e) => RaiseClick(link);
            t.DoubleClickEnabled = true;
            t.DoubleClick += (s, e) => RaiseDoubleClick(link);
            return t;
        }
        internal void Setup(ToolStripItem t, BarItemLink link)
        {
            t.Text = link.Caption; t.Name = Name; t.Enabled = enabled; t.Tag = this;
            t.Image = glyph ?? ImageFrom(ImageIndex);
            t.Visible = visibility != BarItemVisibility.Never && visibility != BarItemVisibility.OnlyInCustomizing && link.Visible;
            var ps = link.PaintStyle != BarItemPaintStyle.Standard ? link.PaintStyle : PaintStyle;
            t.DisplayStyle = t.Image == null || ps == BarItemPaintStyle.Caption ? ToolStripItemDisplayStyle.Text : ps == BarItemPaintStyle.CaptionGlyph || string.IsNullOrEmpty(t.Text) ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Image;
            if (t.DisplayStyle == ToolStripItemDisplayStyle.Image && string.IsNullOrEmpty(t.Text) == false && t.Image == null) t.DisplayStyle = ToolStripItemDisplayStyle.Text;
            t.AutoToolTip = false; t.ToolTipText = SuperTip?.ToString() ?? Hint;
            if (Alignment == BarItemLinkAlignment.Right || Alignment == BarItemLinkAlignment.Far) t.Alignment = ToolStripItemAlignment.Right;
            if (ItemAppearance.Normal.Options.UseFont) t.Font = ItemAppearance.Normal.Font;
            if (ItemAppearance.Normal.Options.UseForeColor) t.ForeColor = ItemAppearance.Normal.ForeColor;
            if (ItemAppearance.Normal.Options.UseBackColor) t.BackColor = ItemAppearance.Normal.BackColor;
            Shown.Add(t);
        }
        Image ImageFrom(int index)
        {
            var imgs = Manager?.Images;
            ImageList list = imgs as ImageList ?? (imgs as ImageCollection)?.ImageList;
            return list != null && index >= 0 && index < list.Images.Count ? list.Images[index] : null;
        }
    }

    public class BarButtonItem : BarItem
    {
        public BarButtonItem() { }
        public BarButtonItem(BarManager manager, string caption) { Manager = manager; Caption = caption; manager?.Items.Add(this); }
        public BarButtonItem(BarManager manager, string caption, int imageIndex) : this(manager, caption) { ImageIndex = imageIndex; }
        public BarButtonStyle ButtonStyle { get; set; }
        public PopupMenu DropDownControl { get; set; }
        public bool ActAsDropDown { get; set; }
        /// <summary>With a drop-down menu the button is a split button (or a plain drop-down when it acts as one).</summary>
        internal override ToolStripItem Create(BarItemLink link, bool inMenu)
        {
            // ButtonStyle is never read by this stub, so a DropDown or Check style changes
            // nothing. Any button that has a DropDownControl becomes a split button on a bar, or a
            // drop-down button when ActAsDropDown is set. DevExpress instead shows the drop-down
            // arrow only when ButtonStyle is DropDown.
            if (DropDownControl == null || inMenu) return base.Create(link, inMenu);
            ToolStripDropDownItem t = ActAsDropDown ? (ToolStripDropDownItem)new ToolStripDropDownButton() : new ToolStripSplitButton();
            Setup(t, link);
            if (t is ToolStripSplitButton split) split.ButtonClick += (s, e) => RaiseClick(link);
            t.DropDownOpening += (s, e) => { t.DropDownItems.Clear(); BarManager.Fill(t.DropDownItems, DropDownControl.ItemLinks); };
            t.DropDownItems.Add(new ToolStripMenuItem(""));
            return t;
        }
    }

    public class BarCheckItem : BarItem
    {
        bool isChecked;
        public BarCheckItem() { }
        public BarCheckItem(BarManager manager, bool check) { Manager = manager; isChecked = check; }
        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                foreach (var s in Shown) { if (s is ToolStripButton b) b.Checked = value; else if (s is ToolStripMenuItem m) m.Checked = value; }
                CheckedChanged?.Invoke(this, new ItemClickEventArgs(this, null));
            }
        }
        public event ItemClickEventHandler CheckedChanged;
        internal override ToolStripItem Create(BarItemLink link, bool inMenu)
        {
            ToolStripItem t;
            if (inMenu) { var m = new ToolStripMenuItem { Checked = isChecked }; t = m; }
            else { var b = new ToolStripButton { Checked = isChecked }; t = b; }
            Setup(t, link);
            t.Click += (s, e) => { Checked = !Checked; RaiseClick(link); };
            return t;
        }
    }

    public class BarStaticItem : BarItem
    {
        public StringAlignment TextAlignment { get; set; }
        public bool AutoSize { get; set; } = true;
        /// <summary>
        /// TextAlignment and AutoSize are not applied to the label this stub makes; it sizes itself
        /// to its text, unlike DevExpress, which uses both to lay out the static item.
        /// </summary>
        internal override ToolStripItem Create(BarItemLink link, bool inMenu)
        {
            var t = new ToolStripLabel(); Setup(t, link); t.Click += (s, e) => RaiseClick(link); return t;
        }
    }

    /// <summary>An item that opens a sub-menu of links; a click on it raises ItemClick too.</summary>
    public class BarLinkContainerItem : BarItem
    {
        public BarLinkContainerItem() { ItemLinks = new BarItemLinkCollection(this); LinksPersistInfo = new LinksInfo(ItemLinks); }
        public BarItemLinkCollection ItemLinks { get; private set; }
        public LinksInfo LinksPersistInfo { get; private set; }
        public BarItemLink AddItem(BarItem item) { return ItemLinks.Add(item); }
        public event EventHandler Popup;
        /// <summary>
        /// Used on a bar or for a BarSubItem, this builds a drop-down button whose links are filled
        /// in only when it opens. Inside menus, Fill lays a plain link container's links inline
        /// instead. On a bar, DevExpress also lays a BarLinkContainerItem's links inline, where
        /// this stub gives a single drop-down button.
        /// </summary>
        internal override ToolStripItem Create(BarItemLink link, bool inMenu)
        {
            ToolStripDropDownItem t = inMenu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
            Setup(t, link);
            t.Click += (s, e) => RaiseClick(link);
            t.DropDownOpening += (s, e) =>
            {
                t.DropDownItems.Clear();
                Popup?.Invoke(this, EventArgs.Empty);
                BarManager.Fill(t.DropDownItems, ItemLinks);
            };
            t.DropDownItems.Add(new ToolStripMenuItem(""));
            return t;
        }
    }

    public class BarSubItem : BarLinkContainerItem
    {
        public BarSubItem() { }
        public BarSubItem(BarManager manager, string caption) { Manager = manager; Caption = caption; manager?.Items.Add(this); }
    }

    /// <summary>An editor placed in a bar; Edit names its settings, EditValue holds its value.</summary>
    public class BarEditItem : BarItem
    {
        object editValue;
        public RepositoryItem Edit { get; set; }
        public int EditWidth { get; set; } = 100;
        public object EditValue
        {
            get { return editValue; }
            set { editValue = value; foreach (var s in Shown) if (s is ToolStripControlHost h) SetHosted(h.Control, value); EditValueChanged?.Invoke(this, EventArgs.Empty); }
        }
        public event EventHandler EditValueChanged;
        static void SetHosted(Control c, object value)
        {
            if (c is CheckBox cb) cb.Checked = value is bool b && b;
            else if (c is DevExpress.XtraEditors.DateEdit de) de.EditValue = value;
            else if (c is ComboBox combo) combo.SelectedItem = value;
            else c.Text = Convert.ToString(value);
        }
        /// <summary>
        /// This stub hosts a plain Windows Forms ComboBox or TextBox for combo-box and other
        /// repository items, and its own CheckEdit and DateEdit for those two kinds. The other
        /// settings of the repository item are not carried over, unlike DevExpress, which builds
        /// the editor the repository item describes.
        /// </summary>
        internal override ToolStripItem Create(BarItemLink link, bool inMenu)
        {
            Control c;
            if (Edit is RepositoryItemCheckEdit ce)
            {
                var cb = new DevExpress.XtraEditors.CheckEdit { Text = ce.Caption, Checked = editValue is bool b && b, BackColor = Color.Transparent };
                cb.CheckedChanged += (s, e) => { editValue = cb.Checked; EditValueChanged?.Invoke(this, EventArgs.Empty); ce.RaiseEditValueChanged(cb); ce.RaiseCheckStateChanged(cb); };
                c = cb;
            }
            else if (Edit is RepositoryItemDateEdit rd)
            {
                var d = new DevExpress.XtraEditors.DateEdit();
                if (editValue is DateTime dt) d.DateTime = dt;
                d.EditValueChanged += (s, e) => { editValue = d.EditValue; EditValueChanged?.Invoke(this, EventArgs.Empty); rd.RaiseEditValueChanged(d); };
                c = d;
            }
            else if (Edit is RepositoryItemComboBox rc)
            {
                var combo = new ComboBox { DropDownStyle = rc.TextEditStyle == DevExpress.XtraEditors.Controls.TextEditStyles.Standard ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList };
                foreach (var i in rc.Items) combo.Items.Add(i);
                combo.SelectedItem = editValue;
                combo.SelectedIndexChanged += (s, e) => { editValue = combo.SelectedItem; EditValueChanged?.Invoke(this, EventArgs.Empty); };
                c = combo;
            }
            else { var tb = new TextBox { Text = Convert.ToString(editValue), ReadOnly = Edit != null && Edit.ReadOnly }; tb.TextChanged += (s, e) => { editValue = tb.Text; EditValueChanged?.Invoke(this, EventArgs.Empty); }; c = tb; }
            c.Width = Width > 0 ? Width : EditWidth;
            var h = new ToolStripControlHost(c);
            Shown.Add(h);
            h.Enabled = Enabled; h.Name = Name;
            if (!inMenu && !string.IsNullOrEmpty(Caption)) h.ToolTipText = Caption;
            return h;
        }
    }

    /// <summary>
    /// Of these options, the stub's Build reads only MultiLine, which switches the strip to flow
    /// layout. UseWholeRow, DrawDragBorder, DisableClose and the rest change nothing here, unlike
    /// DevExpress, where they shape how the bar is drawn and what the user may do with it.
    /// </summary>
    public class BarOptions
    {
        public bool AllowQuickCustomization { get; set; } = true;
        public bool UseWholeRow { get; set; }
        public bool DrawDragBorder { get; set; } = true;
        public bool MultiLine { get; set; }
        public bool DisableClose { get; set; }
        public bool DisableCustomization { get; set; }
        public bool DrawBorder { get; set; } = true;
        public bool AllowRename { get; set; }
    }

    public class BarAppearance
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
    }

    /// <summary>A tool bar (or the main menu) shown as a ToolStrip in its dock control.</summary>
    public class Bar
    {
        internal ToolStrip Strip;
        public Bar() { ItemLinks = new BarItemLinkCollection(this); LinksPersistInfo = new LinksInfo(ItemLinks); ItemLinks.Changed += (s, e) => { if (Strip != null) Manager?.Refill(this); }; }
        public Bar(BarManager manager, string name) : this() { Manager = manager; BarName = name; Text = name; manager?.Bars.Add(this); }
        public BarManager Manager { get; set; }
        public string BarName { get; set; }
        public string Text { get; set; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; } = BarDockStyle.Top;
        public Point FloatLocation { get; set; }
        public Size FloatSize { get; set; }
        public bool Visible { get { return visible; } set { visible = value; if (Strip != null) Strip.Visible = value; } }
        bool visible = true;
        public BarOptions OptionsBar { get; } = new BarOptions();
        public BarAppearance BarAppearance { get; } = new BarAppearance();
        public BarItemLinkCollection ItemLinks { get; private set; }
        public LinksInfo LinksPersistInfo { get; private set; }
        public StandaloneBarDockControl StandaloneBarDockControl { get; set; }
        public BarItemLink AddItem(BarItem item) { return ItemLinks.Add(item); }
    }

    public class Bars : Collection<Bar>
    {
        readonly BarManager manager;
        internal Bars(BarManager manager) { this.manager = manager; }
        protected override void InsertItem(int index, Bar item) { item.Manager = item.Manager ?? manager; base.InsertItem(index, item); }
        public void AddRange(Bar[] bars) { foreach (var b in bars) Add(b); }
        public Bar this[string name] { get { return this.FirstOrDefault(b => b.BarName == name); } }
    }

    public class BarItems : Collection<BarItem>
    {
        readonly BarManager manager;
        internal BarItems(BarManager manager) { this.manager = manager; }
        protected override void InsertItem(int index, BarItem item) { if (item.Manager == null) item.Manager = manager; base.InsertItem(index, item); }
        public void AddRange(BarItem[] items) { foreach (var i in items) if (!Contains(i)) Add(i); }
        public BarItem this[string name] { get { return this.FirstOrDefault(b => b.Name == name); } }
    }

    /// <summary>A docked area of the form that holds bars.</summary>
    public class BarDockControl : Panel
    {
        public BarDockControl() { }
        public BarManager Manager { get; set; }
        internal BarDockStyle Style { get { switch (Dock) { case DockStyle.Left: return BarDockStyle.Left; case DockStyle.Right: return BarDockStyle.Right; case DockStyle.Bottom: return BarDockStyle.Bottom; default: return BarDockStyle.Top; } } }
    }

    public class StandaloneBarDockControl : BarDockControl
    {
        public bool AutoSizeInLayoutControl { get; set; }
    }

    public class BarDockControls : Collection<BarDockControl>
    {
        public void AddRange(BarDockControl[] controls) { foreach (var c in controls) Add(c); }
    }

    public class BarAndDockingControllerBarProperties
    {
        public bool AllowLinkLighting { get; set; }
        public Size DefaultGlyphSize { get; set; }
        public Size DefaultLargeGlyphSize { get; set; }
    }
    public class BarAndDockingControllerDockingProperties
    {
        public DevExpress.XtraBars.Docking2010.Views.DockingViewStyle ViewStyle { get; set; }
    }

    public class BarAndDockingController : Component, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public BarAndDockingController() { }
        public BarAndDockingController(IContainer container) { container?.Add(this); }
        public BarAndDockingControllerBarProperties PropertiesBar { get; } = new BarAndDockingControllerBarProperties();
        public BarAndDockingControllerDockingProperties PropertiesDocking { get; } = new BarAndDockingControllerDockingProperties();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
    }

    /// <summary>Owns the items and bars of a form; builds the bars' tool strips at EndInit.</summary>
    public class BarManager : Component, ISupportInitialize
    {
        bool initializing, built;
        public BarManager() { Bars = new Bars(this); Items = new BarItems(this); }
        public BarManager(IContainer container) : this() { container?.Add(this); }
        public Bars Bars { get; private set; }
        public BarItems Items { get; private set; }
        public BarDockControls DockControls { get; } = new BarDockControls();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public Control Form { get; set; }
        public int MaxItemId { get; set; }
        public object Images { get; set; }
        public object LargeImages { get; set; }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public Font DockWindowTabFont { get; set; }
        public BarAndDockingController Controller { get; set; }
        public bool AllowQuickCustomization { get; set; }
        public DevExpress.XtraBars.Docking.DockManager DockManager { get; set; }
        public ToolTipController ToolTipController { get; set; }
        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemDoubleClick;
        internal void RaiseItemClick(ItemClickEventArgs e) { ItemClick?.Invoke(this, e); }
        internal void RaiseItemDoubleClick(ItemClickEventArgs e) { ItemDoubleClick?.Invoke(this, e); }
        /// <summary>
        /// BeginUpdate is empty in this stub, so nothing is held back between the calls, unlike
        /// DevExpress, which locks visual updates until EndUpdate; here EndUpdate alone rebuilds
        /// every bar's tool strip, and only once Build has already run.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { if (built) Build(); }
        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; Build(); }
        public void ForceInitialize() { Build(); }

        internal static void Fill(ToolStripItemCollection target, BarItemLinkCollection links)
        {
            foreach (var l in links)
            {
                if (l.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                if (l.Item is BarLinkContainerItem c && !(c is BarSubItem)) { Fill(target, c.ItemLinks); continue; }
                target.Add(l.Item.Create(l, true));
            }
        }

        internal void Refill(Bar bar)
        {
            bar.Strip.Items.Clear();
            foreach (var l in bar.ItemLinks)
            {
                if (l.BeginGroup && bar.Strip.Items.Count > 0) bar.Strip.Items.Add(new ToolStripSeparator());
                bar.Strip.Items.Add(l.Item.Create(l, bar == MainMenu));
            }
        }

        void Build()
        {
            if (initializing) return;
            built = true;
            foreach (var bar in Bars.OrderByDescending(b => b.DockRow))
            {
                Control host = bar.DockStyle == BarDockStyle.Standalone ? bar.StandaloneBarDockControl : DockControls.FirstOrDefault(d => d.Style == bar.DockStyle && !(d is StandaloneBarDockControl));
                // A bar docked None, which DevExpress shows as a floating window at FloatLocation,
                // finds no host here. BarDockControl.Style only maps to Top, Left, Right or
                // Bottom, so such a bar never gets a strip and is not shown at all. A Standalone
                // bar without a StandaloneBarDockControl is skipped in the same way.
                if (host == null) continue;
                if (bar.Strip != null) bar.Strip.Parent?.Controls.Remove(bar.Strip);
                bar.Strip = bar == MainMenu ? new MenuStrip() : bar == StatusBar ? new StatusStrip() : new ToolStrip();
                bar.Strip.GripStyle = ToolStripGripStyle.Hidden;
                bar.Strip.Visible = bar.Visible;
                if (bar.OptionsBar.MultiLine) bar.Strip.LayoutStyle = ToolStripLayoutStyle.Flow;
                if (bar.BarAppearance.Normal.Options.UseBackColor) bar.Strip.BackColor = bar.BarAppearance.Normal.BackColor;
                bar.Strip.Dock = bar.DockStyle == BarDockStyle.Left ? DockStyle.Left : bar.DockStyle == BarDockStyle.Right ? DockStyle.Right : bar.DockStyle == BarDockStyle.Bottom ? DockStyle.Bottom : DockStyle.Top;
                Refill(bar);
                host.Controls.Add(bar.Strip);
            }
            foreach (var d in DockControls)
            {
                int extent = 0;
                foreach (Control c in d.Controls) extent += d.Dock == DockStyle.Left || d.Dock == DockStyle.Right ? c.Width : c.PreferredSize.Height;
                if (d is StandaloneBarDockControl) continue;
                if (d.Dock == DockStyle.Left || d.Dock == DockStyle.Right) d.Width = extent; else d.Height = extent;
            }
        }
    }


    public class MenuAppearance
    {
        public AppearanceObject MenuCaption { get; } = new AppearanceObject();
        public AppearanceObject Menu { get; } = new AppearanceObject();
    }

    /// <summary>A context menu of bar items, shown as a ContextMenuStrip.</summary>
    public class PopupMenu : Component, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        ContextMenuStrip menu;
        public PopupMenu() { ItemLinks = new BarItemLinkCollection(this); }
        public PopupMenu(IContainer container) : this() { container?.Add(this); }
        public PopupMenu(BarManager manager) : this() { Manager = manager; }
        public BarManager Manager { get; set; }
        public BarItemLinkCollection ItemLinks { get; private set; }
        /// <summary>
        /// Each read of this property gives a new collection over ItemLinks. AddRange still adds
        /// the links, but the infos themselves are not kept, unlike DevExpress, where
        /// LinksPersistInfo is one lasting collection.
        /// </summary>
        public LinksInfo LinksPersistInfo { get { return new LinksInfo(ItemLinks); } }
        public bool ShowCaption { get; set; }
        public string MenuCaption { get; set; }
        /// <summary>
        /// The stub's ShowPopup never reads MenuAppearance, so these settings do not change how the
        /// menu looks. The caption row is always drawn in the default font made bold, unlike
        /// DevExpress, which applies these appearances to the menu and its caption.
        /// </summary>
        public MenuAppearance MenuAppearance { get; } = new MenuAppearance();
        public object Tag { get; set; }
        public string Name { get; set; }
        public bool Visible { get { return menu != null && menu.Visible; } }
        public event EventHandler Popup;
        public BarItemLink AddItem(BarItem item) { return ItemLinks.Add(item); }
        public void ShowPopup(Point screenPoint)
        {
            menu?.Dispose();
            menu = new ContextMenuStrip();
            if (ShowCaption && !string.IsNullOrEmpty(MenuCaption)) { menu.Items.Add(new ToolStripLabel(MenuCaption) { Font = new Font(Control.DefaultFont, FontStyle.Bold) }); menu.Items.Add(new ToolStripSeparator()); }
            BarManager.Fill(menu.Items, ItemLinks);
            Popup?.Invoke(this, EventArgs.Empty);
            menu.Show(screenPoint);
        }
        public void ShowPopup(BarManager manager, Point screenPoint) { Manager = manager; ShowPopup(screenPoint); }
        internal void HidePopup() { menu?.Close(); }
    }
}

namespace DevExpress.XtraBars.Alerter
{
    public enum AlertFormLocation { TopLeft, TopRight, BottomLeft, BottomRight }
    public enum AlertFormShowingEffect { FadeIn, SlideHorizontal, SlideVertical, MoveHorizontal, MoveVertical }
    public enum AlertFormDisplaySpeed { Slow, Moderate, Fast }

    public class AlertInfo
    {
        public AlertInfo(string caption, string text) { Caption = caption; Text = text; }
        public AlertInfo(string caption, string text, Image image) : this(caption, text) { Image = image; }
        public string Caption { get; set; }
        public string Text { get; set; }
        public Image Image { get; set; }
    }

    /// <summary>The small window of an alert: caption, text and image.</summary>
    public class AlertForm : Form
    {
        public AlertForm(AlertInfo info)
        {
            FormBorderStyle = FormBorderStyle.FixedToolWindow; ShowInTaskbar = false; TopMost = true; StartPosition = FormStartPosition.Manual;
            Size = new Size(320, 110); Text = info.Caption;
            Controls.Add(new Label { Text = info.Text, Dock = DockStyle.Fill, Padding = new Padding(6) });
            if (info.Image != null) Controls.Add(new PictureBox { Image = info.Image, Dock = DockStyle.Left, Width = 48, SizeMode = PictureBoxSizeMode.CenterImage });
        }
        public double OpacityLevel { get { return Opacity; } set { Opacity = value; } }
    }

    public class AlertFormEventArgs : EventArgs
    {
        public AlertFormEventArgs(AlertForm form) { AlertForm = form; }
        public AlertForm AlertForm { get; private set; }
    }
    public delegate void AlertFormEventHandler(object sender, AlertFormEventArgs e);

    /// <summary>Shows alert windows near a corner of the screen, each closed after AutoFormDelay.</summary>
    public class AlertControl : Component
    {
        readonly List<AlertForm> open = new List<AlertForm>();
        public AlertControl() { }
        public AlertControl(IContainer container) { container?.Add(this); }
        public AlertFormLocation FormLocation { get; set; } = AlertFormLocation.BottomRight;
        public int AutoFormDelay { get; set; } = 7000;
        /// <summary>
        /// AllowHtmlText, FormShowingEffect and FormDisplaySpeed are stored but never read by this
        /// stub: the text shows as written and the window simply appears. DevExpress renders HTML
        /// tags when AllowHtmlText is set and animates the window with the chosen effect and speed.
        /// </summary>
        public bool AllowHtmlText { get; set; }
        public int FormMaxCount { get; set; }
        public AlertFormShowingEffect FormShowingEffect { get; set; }
        public AlertFormDisplaySpeed FormDisplaySpeed { get; set; }
        public event AlertFormEventHandler BeforeFormShow;

        public void Show(Form owner, AlertInfo info)
        {
            open.RemoveAll(f => f.IsDisposed);
            if (FormMaxCount > 0 && open.Count >= FormMaxCount) open[0].Close();
            var form = new AlertForm(info);
            BeforeFormShow?.Invoke(this, new AlertFormEventArgs(form));
            var wa = Screen.PrimaryScreen.WorkingArea;
            int stack = open.Count(f => !f.IsDisposed) * form.Height;
            bool left = FormLocation == AlertFormLocation.TopLeft || FormLocation == AlertFormLocation.BottomLeft;
            bool top = FormLocation == AlertFormLocation.TopLeft || FormLocation == AlertFormLocation.TopRight;
            // Alerts stack away from the chosen corner by whole window heights. For example, with
            // two open, the third BottomRight alert sits 220 pixels above the bottom edge of the
            // primary screen's working area, plus its own 110-pixel height.
            form.Location = new Point(left ? wa.Left : wa.Right - form.Width, top ? wa.Top + stack : wa.Bottom - form.Height - stack);
            var t = new Timer { Interval = Math.Max(1, AutoFormDelay) };
            t.Tick += (s, a) => { t.Stop(); t.Dispose(); form.Close(); };
            form.FormClosed += (s, a) => { t.Dispose(); open.Remove(form); };
            form.Shown += (s, a) => t.Start();
            open.Add(form);
            if (owner != null && !owner.IsDisposed && owner.Visible) form.Show(owner); else form.Show();
        }
        public void Show(Form owner, string caption, string text) { Show(owner, new AlertInfo(caption, text)); }
        public void Show(Form owner, string caption, string text, Image image) { Show(owner, new AlertInfo(caption, text, image)); }
    }
}
