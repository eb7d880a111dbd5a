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
    public class GalleryDropDown : PopupMenu, ISupportInitialize
    {
        public GalleryDropDown() { }
        public GalleryDropDown(IContainer container) : base(container) { }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A round menu of bar items; shown here as a context menu at the given point.</summary>
    public class RadialMenu : PopupMenu, ISupportInitialize
    {
        public RadialMenu() { }
        public RadialMenu(IContainer container) : base(container) { }
        public Image Glyph { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
        public void Collapse(bool collapse, bool animate) { HidePopup(); }
    }
}

