// Stands in for DevExpress (DevExpress.XtraBars.Ribbon): the radial menu opens its items as a context
// menu; galleries hold groups of image items. Written from the parts' calls.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Ribbon
{
    /// <summary>A drop-down gallery attached to a bar button.</summary>
    public class GalleryDropDown : PopupMenu
    {
        public GalleryDropDown() { }
        public GalleryDropDown(IContainer container) : base(container) { }
    }

    /// <summary>A round menu of bar items; shown here as a context menu at the given point.</summary>
    public class RadialMenu : PopupMenu
    {
        public RadialMenu() { }
        public RadialMenu(IContainer container) : base(container) { }
        public Image Glyph { get; set; }
        public void Collapse(bool collapse, bool animate) { HidePopup(); }
    }
}


namespace DevExpress.XtraBars.Ribbon
{
    public class GalleryItem
    {
        public GalleryItem() { }
        public GalleryItem(Image image, string caption, string description) { Image = image; Caption = caption; Description = description; }
        public Image Image { get; set; }
        public string Caption { get; set; }
        public string Description { get; set; }
        public object Tag { get; set; }
    }
    public class GalleryItemCollection : Collection<GalleryItem> { }
    public class GalleryItemGroup
    {
        public string Caption { get; set; }
        public GalleryItemCollection Items { get; } = new GalleryItemCollection();
    }
    public class GalleryItemGroupCollection : Collection<GalleryItemGroup> { }

    public class GalleryControlGallery
    {
        public Size ImageSize { get; set; }
        public bool ShowItemText { get; set; }
        public bool AllowGlyphSkinning { get; set; }
        public GalleryItemGroupCollection Groups { get; } = new GalleryItemGroupCollection();
    }

    /// <summary>A panel of image items grouped under captions; lists them as a ListView.</summary>
    public class GalleryControl : ListView
    {
        public GalleryControl() { View = View.LargeIcon; }
        public GalleryControlGallery Gallery { get; } = new GalleryControlGallery();
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            var images = new ImageList { ImageSize = Gallery.ImageSize.IsEmpty ? new Size(32, 32) : Gallery.ImageSize, ColorDepth = ColorDepth.Depth32Bit };
            LargeImageList = images;
            foreach (var g in Gallery.Groups)
            {
                var lg = new ListViewGroup(g.Caption); Groups.Add(lg);
                foreach (var i in g.Items)
                {
                    int idx = -1; if (i.Image != null) { images.Images.Add(i.Image); idx = images.Images.Count - 1; }
                    Items.Add(new ListViewItem(Gallery.ShowItemText ? i.Caption : "", idx, lg) { Tag = i, ToolTipText = i.Description });
                }
            }
        }
    }
}
