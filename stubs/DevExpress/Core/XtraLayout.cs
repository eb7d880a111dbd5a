// Stands in for DevExpress (DevExpress.XtraLayout): a layout control that places the controls and
// labels of its root group's items, in order, left to right and top to bottom. Written from the parts' calls.
using System;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraLayout.Utils
{
    public struct Padding
    {
        public Padding(int all) : this(all, all, all, all) { }
        public Padding(int left, int right, int top, int bottom) { Left = left; Right = right; Top = top; Bottom = bottom; }
        public int Left { get; set; }
        public int Right { get; set; }
        public int Top { get; set; }
        public int Bottom { get; set; }
    }
}

namespace DevExpress.XtraLayout
{
    public enum TextAlignModeItem { UseParentOptions, AlignInGroups, AutoSize, CustomSize }
    public enum TextLocation { Default, Top, Left, Bottom, Right }

    public abstract class BaseLayoutItem : System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        string text = "";
        internal LayoutControlGroup Parent;
        public string Name { get; set; }
        public string Text { get { return text; } set { text = value ?? ""; Parent?.Owner?.Arrange(); } }
        public string CustomizationFormText { get; set; }
        public Point Location { get; set; }
        public Size Size { get; set; }
        public Size TextSize { get; set; }
        public bool TextVisible { get; set; } = true;
        public TextLocation TextLocation { get; set; }
        public bool AllowHotTrack { get; set; }
        public int ImageToTextDistance { get; set; }
        public DevExpress.XtraLayout.Utils.Padding Spacing { get; set; }
        public DevExpress.XtraLayout.Utils.Padding Padding { get; set; }
        internal abstract Control Make();
    }

    public class LayoutControlItem : BaseLayoutItem
    {
        public Control Control { get; set; }
        public TextAlignModeItem TextAlignMode { get; set; }
        internal override Control Make() { return Control; }
    }

    public class SimpleLabelItem : LayoutControlItem
    {
        Label label;
        internal override Control Make()
        {
            label = label ?? new Label();
            label.Text = Text; label.AutoSize = TextAlignMode == TextAlignModeItem.AutoSize;
            if (!label.AutoSize) label.Size = Size;
            return label;
        }
    }

    public class EmptySpaceItem : BaseLayoutItem
    {
        internal override Control Make() { return null; }
    }

    public class LayoutItemCollection : Collection<BaseLayoutItem>
    {
        readonly LayoutControlGroup group;
        internal LayoutItemCollection(LayoutControlGroup group) { this.group = group; }
        protected override void InsertItem(int index, BaseLayoutItem item) { item.Parent = group; base.InsertItem(index, item); group.Owner?.Arrange(); }
        public void AddRange(BaseLayoutItem[] items) { foreach (var i in items) Add(i); }
    }

    /// <summary>
    /// Make gives null, so a nested group's own items are never placed and no group border or
    /// caption is drawn; DevExpress lays out nested groups with their items and draws their
    /// borders.
    /// </summary>
    public class LayoutControlGroup : LayoutControlItem
    {
        public LayoutControlGroup() { Items = new LayoutItemCollection(this); }
        internal LayoutControl Owner;
        public LayoutItemCollection Items { get; private set; }
        public DefaultBoolean EnableIndentsWithoutBorders { get; set; }
        public bool GroupBordersVisible { get; set; } = true;
        public LayoutControlItem AddItem(string text, Control control) { var i = new LayoutControlItem { Text = text, Control = control }; Items.Add(i); return i; }
        public BaseLayoutItem AddItem(BaseLayoutItem item) { Items.Add(item); return item; }
        public LayoutControlItem AddItem() { var i = new LayoutControlItem(); Items.Add(i); return i; }
        internal override Control Make() { return null; }
    }

    public class OptionsCustomizationForm { public Rectangle DesignTimeCustomizationFormPositionAndSize { get; set; } }

    /// <summary>Places its items' controls in rows, in the order of their locations.</summary>
    public class LayoutControl : Panel, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        LayoutControlGroup root;
        public LayoutControl() { }
        public LayoutControlGroup Root { get { return root; } set { root = value; if (root != null) root.Owner = this; Arrange(); } }
        public OptionsCustomizationForm OptionsCustomizationForm { get; } = new OptionsCustomizationForm();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        /// <summary>
        /// Only the root group's direct items are placed, in rows by Location, and TextVisible,
        /// TextLocation and TextSize are ignored, so a LayoutControlItem's caption is not shown
        /// beside its control as DevExpress shows it.
        /// </summary>
        internal void Arrange()
        {
            if (root == null) return;
            int x = 0, y = -1, rowHeight = 0;
            foreach (var item in root.Items.OrderBy(i => i.Location.Y).ThenBy(i => i.Location.X))
            {
                if (item.Location.Y != y) { if (y >= 0) x = 0; y = item.Location.Y; rowHeight = 0; }
                x = Math.Max(x, item.Location.X);
                var c = item.Make();
                int w = item.Size.Width;
                if (c != null)
                {
                    if (c.Parent != this) Controls.Add(c);
                    c.Location = new Point(x + item.Spacing.Left, y + item.Spacing.Top);
                    if (item is SimpleLabelItem && c.AutoSize) w = c.PreferredSize.Width;
                    else c.Size = item.Size;
                }
                x += w + item.Spacing.Left + item.Spacing.Right;
                rowHeight = Math.Max(rowHeight, item.Size.Height);
            }
        }
        protected override void OnLayout(LayoutEventArgs e) { base.OnLayout(e); }
    }
}
