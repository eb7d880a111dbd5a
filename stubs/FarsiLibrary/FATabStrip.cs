// Stand-in for FarsiLibrary.Win's FATabStrip and FATabStripItem (a tab strip control): the strip
// shows a header row with the Title of each item it holds and, below it, the selected item.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace FarsiLibrary.Win
{
    public class FATabStripItem : Panel
    {
        string title = "";
        bool selected;

        public string Title
        {
            get => title;
            set { title = value ?? ""; Parent?.Invalidate(); }
        }

        public bool IsDrawn { get; set; }

        public bool Selected
        {
            get => selected;
            set
            {
                selected = value;
                if (value && Parent is FATabStrip strip) strip.Select(this);
            }
        }
    }

    public class FATabStrip : Control, ISupportInitialize
    {
        const int HeaderHeight = 24;

        public FATabStrip()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint, true);
        }

        FATabStripItem[] Items => Controls.OfType<FATabStripItem>().ToArray();

        internal void Select(FATabStripItem item)
        {
            foreach (var i in Items)
            {
                if (i != item && i.Selected) i.Selected = false;
                i.Visible = i == item;
            }
            PerformLayout();
            Invalidate();
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is FATabStripItem item && (item.Selected || Items.Count(i => i.Selected) == 0)) item.Selected = true;
            else if (e.Control is FATabStripItem other) other.Visible = false;
            PerformLayout();
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            foreach (var i in Items) i.SetBounds(0, HeaderHeight, ClientSize.Width, Math.Max(1, ClientSize.Height - HeaderHeight));
        }

        Rectangle[] HeaderRects(Graphics g)
        {
            var items = Items;
            var rects = new Rectangle[items.Length];
            int left = 0;
            for (int n = 0; n < items.Length; n++)
            {
                int w = TextRenderer.MeasureText(g, items[n].Title, Font).Width + 16;
                rects[n] = new Rectangle(left, 0, w, HeaderHeight);
                left += w;
            }
            return rects;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var items = Items;
            var rects = HeaderRects(e.Graphics);
            for (int n = 0; n < items.Length; n++)
            {
                // Headers are laid out side by side with no close button, menu glyph or tab
                // scrolling, so titles past the right edge are cut off, whereas FarsiLibrary's
                // FATabStrip draws a close button and a menu glyph beside its tabs.
                e.Graphics.FillRectangle(items[n].Selected ? SystemBrushes.Window : SystemBrushes.Control, rects[n]);
                e.Graphics.DrawRectangle(SystemPens.ControlDark, rects[n]);
                TextRenderer.DrawText(e.Graphics, items[n].Title, Font, rects[n], ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            }
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            using (var g = CreateGraphics())
            {
                var rects = HeaderRects(g);
                var items = Items;
                for (int n = 0; n < rects.Length; n++)
                    if (rects[n].Contains(e.Location)) items[n].Selected = true;
            }
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
