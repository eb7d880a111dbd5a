// Stand-in for DevExpress.XtraMap.MapControl (DevExpress Map for WinForms): a Windows Forms control
// that holds its layers and legends, draws their items plainly (paths, dots, pins, texts) around
// CenterPoint at ZoomLevel, and answers hit tests, clicks and selection on them. Tiles are not drawn.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Map;

namespace DevExpress.XtraMap
{
    public enum RenderMode { AutoDetect, DirectX, Direct2D, GDIPlus }

    public class BackgroundStyle { public Color Fill { get; set; } }

    public class NavigationPanelOptions
    {
        public bool Visible { get; set; } = true;
        public int Height { get; set; } = 80;
        public bool ShowScrollButtons { get; set; } = true;
        public bool ShowMilesScale { get; set; } = true;
        public bool ShowKilometersScale { get; set; } = true;
        public bool ShowCoordinates { get; set; } = true;
        public string XCoordinatePattern { get; set; }
        public string YCoordinatePattern { get; set; }
        public BackgroundStyle HotTrackedItemStyle { get; } = new BackgroundStyle();
        public BackgroundStyle BackgroundStyle { get; } = new BackgroundStyle();
    }

    public class SearchPanelOptions { public bool Visible { get; set; } = true; }

    public class MapItemClickEventArgs : EventArgs
    {
        internal MapItemClickEventArgs(MapItem item) { Item = item; }
        public MapItem Item { get; }
        public bool Handled { get; set; }
    }

    public delegate void MapItemClickEventHandler(object sender, MapItemClickEventArgs e);

    public class MapSelectionChangingEventArgs : CancelEventArgs
    {
        internal MapSelectionChangingEventArgs(IList<object> selection) { Selection = selection; }
        /// <summary>The items that will be selected.</summary>
        public IList<object> Selection { get; }
    }

    public delegate void MapSelectionChangingEventHandler(object sender, MapSelectionChangingEventArgs e);

    public class MapHitInfo
    {
        internal MapHitInfo(MapItem item) { HitObjects = item == null ? new object[0] : new object[] { item }; }
        public object[] HitObjects { get; }
        public bool InMapPushpin => HitObjects.FirstOrDefault() is MapPushpin;
        public bool InMapCustomElement => HitObjects.FirstOrDefault() is MapCustomElement;
        public MapPushpin MapPushpin => HitObjects.FirstOrDefault() as MapPushpin;
        public MapCustomElement MapCustomElement => HitObjects.FirstOrDefault() as MapCustomElement;
    }

    public class MapControl : Control, ISupportInitialize
    {
        public MapControl()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint, true);
            Layers = new LayerCollection(this);
            Legends = new MapLegendCollection(this);
            BackColor = Color.FromArgb(235, 240, 245);
        }

        CoordPoint centerPoint = new GeoPoint(0, 0);
        double zoomLevel = 1;

        public LayerCollection Layers { get; }
        public MapLegendCollection Legends { get; }
        /// <summary>
        /// NavigationPanelOptions and SearchPanelOptions only hold values, and OnPaint draws
        /// neither panel. DevExpress shows a navigation panel on the map by default.
        /// </summary>
        public NavigationPanelOptions NavigationPanelOptions { get; } = new NavigationPanelOptions();
        public SearchPanelOptions SearchPanelOptions { get; } = new SearchPanelOptions();
        public DevExpress.Utils.ToolTipController ToolTipController { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        /// <summary>The images (ImageCollection or ImageList) that pins and elements show by index.</summary>
        public object ImageList { get; set; }
        /// <summary>
        /// RenderMode is stored but never read: OnPaint always draws through GDI+, unlike
        /// DevExpress, which picks a DirectX or GDI+ renderer from this setting.
        /// </summary>
        public RenderMode RenderMode { get; set; }
        /// <summary>
        /// EnableAnimation and EnableScrolling are kept but nothing reads them. This stub has no
        /// mouse-drag panning and no animated transitions, unlike DevExpress, where the user can
        /// drag to pan the map.
        /// </summary>
        public bool EnableAnimation { get; set; } = true;
        public bool EnableScrolling { get; set; } = true;

        public CoordPoint CenterPoint { get => centerPoint; set { centerPoint = value ?? new GeoPoint(); Invalidate(); } }
        /// <summary>
        /// ZoomLevel takes any value as given, with no clamping, unlike DevExpress, which keeps it
        /// between the control's minimum and maximum zoom levels.
        /// </summary>
        public double ZoomLevel { get => zoomLevel; set { zoomLevel = value; Invalidate(); } }

        public event MapItemClickEventHandler MapItemClick;
        public event MapSelectionChangingEventHandler SelectionChanging;

        /// <summary>
        /// The animated argument is ignored and the zoom changes at once; DevExpress animates the
        /// change when it is true.
        /// </summary>
        public void Zoom(double zoomLevel, bool animated) => ZoomLevel = zoomLevel;

        public void BeginInit() { }
        public void EndInit() { }

        // A plain equirectangular view: 256 * 2^zoom pixels for 360 degrees.
        double Scale => 256 * Math.Pow(2, zoomLevel) / 360.0;

        /// <summary>
        /// Projects with the equirectangular scale, unlike DevExpress, whose geographic maps
        /// default to spherical Mercator. Shapes away from the equator therefore land at other
        /// screen positions than in the library control, and hit tests and ScreenPointToCoordPoint
        /// follow the same projection.
        /// </summary>
        PointF ToScreen(CoordPoint p) =>
            new PointF((float)(Width / 2.0 + (p.GetX() - centerPoint.GetX()) * Scale), (float)(Height / 2.0 - (p.GetY() - centerPoint.GetY()) * Scale));

        public CoordPoint ScreenPointToCoordPoint(MapPoint point) =>
            new GeoPoint(centerPoint.GetY() - (point.Y - Height / 2.0) / Scale, centerPoint.GetX() + (point.X - Width / 2.0) / Scale);

        IEnumerable<MapItemsLayerBase> VisibleItemLayers =>
            Layers.OfType<MapItemsLayerBase>().Where(l => l.Visible).OrderBy(l => l.ZIndex);

        public MapHitInfo CalcHitInfo(Point point)
        {
            foreach (var layer in VisibleItemLayers.Reverse())
                foreach (var item in layer.ShownItems.Reverse())
                    if (item.Visible && Hit(item, point)) { item.Layer = layer; return new MapHitInfo(item); }
            return new MapHitInfo(null);
        }

        bool Hit(MapItem item, Point point)
        {
            switch (item)
            {
                case MapPointer pointer:
                    var p = ToScreen(pointer.Location);
                    return Math.Abs(point.X - p.X) <= 12 && Math.Abs(point.Y - p.Y) <= 12;
                case MapDot dot:
                    var d = ToScreen(dot.Location);
                    return Math.Abs(point.X - d.X) <= Math.Max(4, dot.Size) && Math.Abs(point.Y - d.Y) <= Math.Max(4, dot.Size);
                case MapPath path:
                    using (var gp = Figure(path)) return gp.IsVisible(point);
            }
            return false;
        }

        GraphicsPath Figure(MapPath path)
        {
            var gp = new GraphicsPath(FillMode.Alternate);
            foreach (var seg in path.Segments)
                if (seg.Points.Count > 1) gp.AddPolygon(seg.Points.Select(ToScreen).ToArray());
            return gp;
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            var item = CalcHitInfo(e.Location).HitObjects.FirstOrDefault() as MapItem;
            if (item == null) return;
            MapItemClick?.Invoke(this, new MapItemClickEventArgs(item));
            var layer = item.Layer;
            if (layer == null || !layer.EnableSelection) return;
            var selection = new List<object> { item };
            var args = new MapSelectionChangingEventArgs(selection);
            SelectionChanging?.Invoke(this, args);
            if (args.Cancel) return;
            layer.SelectedItems.Clear();
            foreach (var s in selection) layer.SelectedItems.Add(s);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            foreach (var layer in VisibleItemLayers)
                foreach (var item in layer.ShownItems)
                {
                    item.Layer = layer;
                    if (item.Visible) Draw(g, layer, item);
                }
            DrawLegends(g);
        }

        void Draw(Graphics g, MapItemsLayerBase layer, MapItem item)
        {
            var style = item.Selected ? layer.SelectedItemStyle : layer.ItemStyle;
            if (item is MapPath path)
            {
                using (var gp = Figure(path))
                {
                    var fill = item.Selected && style.Fill != Color.Empty ? style.Fill : path.Fill != Color.Empty ? path.Fill : layer.ItemStyle.Fill;
                    if (fill != Color.Empty) using (var b = new SolidBrush(fill)) g.FillPath(b, gp);
                    var stroke = path.Stroke != Color.Empty ? path.Stroke : layer.ItemStyle.Stroke != Color.Empty ? layer.ItemStyle.Stroke : Color.Gray;
                    using (var pen = new Pen(stroke, Math.Max(1, layer.ItemStyle.StrokeWidth))) g.DrawPath(pen, gp);
                    if (layer.ShapeTitlesVisibility != VisibilityMode.Hidden && !string.IsNullOrEmpty(layer.ShapeTitlesPattern) && gp.PointCount > 0)
                    {
                        var r = gp.GetBounds();
                        var text = Pattern(layer.ShapeTitlesPattern, item);
                        var size = g.MeasureString(text, Font);
                        g.DrawString(text, Font, Brushes.Black, r.X + (r.Width - size.Width) / 2, r.Y + (r.Height - size.Height) / 2);
                    }
                }
            }
            else if (item is MapDot dot)
            {
                var p = ToScreen(dot.Location);
                float s = (float)Math.Max(4, dot.Size);
                using (var b = new SolidBrush(dot.Fill != Color.Empty ? dot.Fill : Color.SteelBlue)) g.FillEllipse(b, p.X - s / 2, p.Y - s / 2, s, s);
            }
            else if (item is MapPointer pointer)
            {
                var p = ToScreen(pointer.Location);
                var image = pointer.Image ?? ImageAt(pointer.ImageIndex >= 0 ? pointer.ImageIndex : layer.ItemImageIndex);
                if (image != null) g.DrawImage(image, p.X - image.Width / 2f, p.Y - image.Height);
                else g.FillEllipse(Brushes.IndianRed, p.X - 5, p.Y - 5, 10, 10);
                if (!string.IsNullOrEmpty(pointer.Text))
                        g.DrawString(pointer.Text, pointer.Font ?? Font, Brushes.Black, p.X + 8, p.Y - 8);
            }
        }

        Image ImageAt(int index)
        {
            if (index < 0) return null;
            try
            {
                if (ImageList is ImageList list) return index < list.Images.Count ? list.Images[index] : null;
                if (ImageList is DevExpress.Utils.ImageCollection images) return index < images.Images.Count ? images.Images[index] : null;
            }
            catch (Exception) { }
            return null;
        }

        static string Pattern(string pattern, MapItem item) =>
            System.Text.RegularExpressions.Regex.Replace(pattern, @"\{(\w+)\}", m => Convert.ToString(item.Attributes[m.Groups[1].Value]?.Value));

        void DrawLegends(Graphics g)
        {
            float y = 8;
            foreach (var legend in Legends.OfType<ColorListLegend>())
            {
                var headerFont = legend.HeaderStyle.Font ?? new Font(Font, FontStyle.Bold);
                var itemFont = legend.ItemStyle.Font ?? Font;
                float width = 160, height = 24 + legend.CustomItems.Count * 18;
                float x = Width - width - 8;
                g.FillRectangle(Brushes.White, x, y, width, height);
                g.DrawRectangle(Pens.Gray, x, y, width, height);
                g.DrawString(legend.Header, headerFont, Brushes.Black, x + 4, y + 4);
                float iy = y + 22;
                foreach (var item in legend.CustomItems)
                {
                    using (var b = new SolidBrush(item.Color)) g.FillRectangle(b, x + 4, iy + 2, 14, 12);
                    g.DrawString(item.Text, itemFont, Brushes.Black, x + 22, iy);
                    iy += 18;
                }
                y += height + 8;
            }
        }

        /// <summary>Writes what the control shows (its items and legends) as an image.</summary>
        public void ExportToImage(Stream stream, ImageFormat format)
        {
            using (var bmp = new Bitmap(Math.Max(1, Width), Math.Max(1, Height)))
            {
                using (var g = Graphics.FromImage(bmp))
                {
                    g.Clear(BackColor);
                    OnPaint(new PaintEventArgs(g, new Rectangle(0, 0, bmp.Width, bmp.Height)));
                }
                bmp.Save(stream, format);
            }
        }

        /// <summary>Writes what the control shows as a picture on the first sheet of a workbook.</summary>
        public void ExportToXlsx(string filePath)
        {
            using (var ms = new MemoryStream())
            using (var wb = new ClosedXML.Excel.XLWorkbook())
            {
                ExportToImage(ms, ImageFormat.Png);
                ms.Position = 0;
                var ws = wb.Worksheets.Add("Map");
                ws.AddPicture(ms).MoveTo(ws.Cell(1, 1));
                wb.SaveAs(filePath);
            }
        }

        public void ExportToImage(string fileName, ImageFormat format)
        {
            using (var f = File.Create(fileName)) ExportToImage(f, format);
        }
    }
}
