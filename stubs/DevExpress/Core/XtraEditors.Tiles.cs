// Stands in for DevExpress (DevExpress.XtraEditors tiles): tile items, their text/image elements and
// frames, kept as the designers set them. Written from the parts' calls.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    public enum TileItemContentAlignment { Default, TopLeft, TopCenter, TopRight, MiddleLeft, MiddleCenter, MiddleRight, BottomLeft, BottomCenter, BottomRight, Manual }
    public enum TileControlImageToTextAlignment { None, Left, Top, Right, Bottom }

    public class TileItemElementImageOptions
    {
        public Image Image { get; set; }
        public TileItemContentAlignment ImageAlignment { get; set; }
        public TileControlImageToTextAlignment ImageToTextAlignment { get; set; }
        public Size ImageSize { get; set; }
    }

    /// <summary>A text or image shown on a tile.</summary>
    public class TileItemElement
    {
        public string Text { get; set; } = "";
        public Image Image { get { return ImageOptions.Image; } set { ImageOptions.Image = value; } }
        public TileItemContentAlignment ImageAlignment { get { return ImageOptions.ImageAlignment; } set { ImageOptions.ImageAlignment = value; } }
        public TileControlImageToTextAlignment ImageToTextAlignment { get { return ImageOptions.ImageToTextAlignment; } set { ImageOptions.ImageToTextAlignment = value; } }
        public TileItemContentAlignment TextAlignment { get; set; }
        public TileItemElementImageOptions ImageOptions { get; } = new TileItemElementImageOptions();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class TileItemElementCollection : Collection<TileItemElement>
    {
        public void AddRange(TileItemElement[] elements) { foreach (var e in elements) Add(e); }
    }

    public class TileItemAppearances
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
        public AppearanceObject Selected { get; } = new AppearanceObject();
    }

    public class TileItemFrame
    {
        public TileItemElementCollection Elements { get; } = new TileItemElementCollection();
        public Image Image { get; set; }
        public object Animation { get; set; }
        public int Interval { get; set; }
    }

    public class TileItemFrameCollection : Collection<TileItemFrame> { }

    /// <summary>A tile: its elements and animation frames.</summary>
    public class TileItem : Component
    {
        public string Name { get; set; }
        bool visible = true, enabled = true;
        internal event EventHandler StateChanged;
        public string Text { get { return Elements.Count > 0 ? Elements[0].Text : ""; } set { if (Elements.Count == 0) Elements.Add(new TileItemElement()); Elements[0].Text = value; StateChanged?.Invoke(this, EventArgs.Empty); } }
        public object Tag { get; set; }
        public bool Visible { get { return visible; } set { visible = value; StateChanged?.Invoke(this, EventArgs.Empty); } }
        public bool Enabled { get { return enabled; } set { enabled = value; StateChanged?.Invoke(this, EventArgs.Empty); } }
        bool isChecked;
        public bool Checked { get { return isChecked; } set { isChecked = value; StateChanged?.Invoke(this, EventArgs.Empty); } }
        public TileItemElementCollection Elements { get; } = new TileItemElementCollection();
        public TileItemFrameCollection Frames { get; } = new TileItemFrameCollection();
        public int FrameAnimationInterval { get; set; }
        public TileItemAppearances AppearanceItem { get; } = new TileItemAppearances();
    }

    public class TileItemCollection : Collection<TileItem>
    {
        public void AddRange(TileItem[] items) { foreach (var i in items) Add(i); }
    }

    public class TileGroup : Component
    {
        public string Name { get; set; }
        public string Text { get; set; }
        public bool Visible { get; set; } = true;
        public TileItemCollection Items { get; } = new TileItemCollection();
    }
}
