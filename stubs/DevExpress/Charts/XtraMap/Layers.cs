// Stand-in for DevExpress.XtraMap's layers, colorizers and legends (DevExpress Map for WinForms):
// a vector layer holds its data adapter, styles, selection and colorizer, and colours its items
// through the colorizer; image layers hold tile providers that ask nothing of the network.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using System.Net;

namespace DevExpress.XtraMap
{
    public enum VisibilityMode { Auto, Visible, Hidden, Default }

    public class MapItemStyle
    {
        public Color Fill { get; set; } = Color.Empty;
        public Color Stroke { get; set; } = Color.Empty;
        public int StrokeWidth { get; set; } = 1;
        public Font Font { get; set; }
    }

    public abstract class LayerBase : IDisposable
    {
        public void Dispose() => Map?.Layers.Remove(this);

        public string Name { get; set; } = "";
        public bool Visible { get; set; } = true;
        public int ZIndex { get; set; }
        /// <summary>The control showing the layer.</summary>
        public MapControl Map { get; internal set; }
    }

    public abstract class MapItemsLayerBase : LayerBase
    {
        public MapItemStyle ItemStyle { get; } = new MapItemStyle();
        public MapItemStyle SelectedItemStyle { get; } = new MapItemStyle();
        public MapItemStyle HighlightedItemStyle { get; } = new MapItemStyle();
        public bool EnableHighlighting { get; set; } = true;
        public bool EnableSelection { get; set; } = true;
        public string ShapeTitlesPattern { get; set; }
        public VisibilityMode ShapeTitlesVisibility { get; set; }
        public string ToolTipPattern { get; set; }
        public int ItemImageIndex { get; set; } = -1;
        public SelectedItemCollection SelectedItems { get; }

        protected MapItemsLayerBase() { SelectedItems = new SelectedItemCollection(this); }

        internal abstract IEnumerable<MapItem> ShownItems { get; }
    }

    public class SelectedItemCollection : Collection<object>
    {
        readonly MapItemsLayerBase layer;
        internal SelectedItemCollection(MapItemsLayerBase layer) { this.layer = layer; }

        protected override void InsertItem(int index, object item)
        {
            if (item is MapItem m) m.Selected = true;
            base.InsertItem(index, item);
            layer.Map?.Invalidate();
        }

        protected override void RemoveItem(int index)
        {
            if (this[index] is MapItem m) m.Selected = false;
            base.RemoveItem(index);
            layer.Map?.Invalidate();
        }

        protected override void ClearItems()
        {
            foreach (var i in this) if (i is MapItem m) m.Selected = false;
            base.ClearItems();
            layer.Map?.Invalidate();
        }
    }

    public class VectorItemsLayer : MapItemsLayerBase
    {
        MapDataAdapterBase data;
        MapColorizer colorizer;

        public MapDataAdapterBase Data
        {
            get => data;
            set { data = value; Colorize(); }
        }

        /// <summary>Setting a colorizer colours every item of the layer at once.</summary>
        public MapColorizer Colorizer
        {
            get => colorizer;
            set { colorizer = value; Colorize(); }
        }

        internal override IEnumerable<MapItem> ShownItems => data?.Items ?? Enumerable.Empty<MapItem>();

        void Colorize()
        {
            if (colorizer == null || data == null) return;
            foreach (var item in data.Items) colorizer.ColorizeElement(item);
            Map?.Invalidate();
        }
    }

    public class InformationLayer : LayerBase
    {
        public InformationDataProviderBase DataProvider { get; set; }
    }

    public class ImageLayer : LayerBase
    {
        public MapDataProviderBase DataProvider { get; set; }
    }

    public class LayerCollection : Collection<LayerBase>
    {
        readonly MapControl owner;
        internal LayerCollection(MapControl owner) { this.owner = owner; }

        public LayerBase this[string name] => this.FirstOrDefault(l => l.Name == name);

        protected override void InsertItem(int index, LayerBase item) { item.Map = owner; base.InsertItem(index, item); owner.Invalidate(); }
        protected override void RemoveItem(int index) { this[index].Map = null; base.RemoveItem(index); owner.Invalidate(); }
        protected override void ClearItems() { foreach (var l in this) l.Map = null; base.ClearItems(); owner.Invalidate(); }
        protected override void SetItem(int index, LayerBase item) { item.Map = owner; base.SetItem(index, item); owner.Invalidate(); }
    }

    // Tile and search providers: online services that can't be had here; they keep their settings.
    public class MapWebRequestEventArgs : EventArgs
    {
        public IWebProxy Proxy { get; set; }
    }

    public delegate void MapWebRequestEventHandler(object sender, MapWebRequestEventArgs e);

    public abstract class MapDataProviderBase
    {
        /// <summary>
        /// The library raises this event before each request a provider sends, so a handler can set
        /// a proxy; in this stub the add and remove accessors are empty, so handlers are dropped
        /// and never called.
        /// </summary>
        public event MapWebRequestEventHandler WebRequest { add { } remove { } }
    }

    public enum BingMapKind { Area }
    public enum OpenStreetMapKind { Basic }

    public class BingMapDataProvider : MapDataProviderBase
    {
        public string BingKey { get; set; }
        public BingMapKind Kind { get; set; }
    }

    public class OpenStreetMapDataProvider : MapDataProviderBase
    {
        public OpenStreetMapKind Kind { get; set; }
    }

    public abstract class InformationDataProviderBase
    {
        /// <summary>
        /// As with the tile providers' event, the accessors are empty here, so handlers are never
        /// kept or called, while the library raises this event before each request to the search
        /// service.
        /// </summary>
        public event MapWebRequestEventHandler WebRequest { add { } remove { } }
    }

    public enum RequestResultCode { Success, ServerError }

    public class LocationInformation
    {
        public GeoPoint Location { get; set; }
    }

    public class SearchRequestResult
    {
        internal SearchRequestResult(RequestResultCode code) { ResultCode = code; }
        public RequestResultCode ResultCode { get; }
        public List<LocationInformation> SearchResults { get; } = new List<LocationInformation>();
    }

    public class BingSearchCompletedEventArgs : EventArgs
    {
        internal BingSearchCompletedEventArgs(SearchRequestResult result) { RequestResult = result; }
        public SearchRequestResult RequestResult { get; }
    }

    public delegate void BingSearchCompletedEventHandler(object sender, BingSearchCompletedEventArgs e);

    /// <summary>Bing's geocoder can't be reached: a search completes with a server error and no
    /// results.</summary>
    public class BingSearchDataProvider : InformationDataProviderBase
    {
        public string BingKey { get; set; }
        public bool GenerateLayerItems { get; set; } = true;
        public event BingSearchCompletedEventHandler SearchCompleted;

        /// <summary>
        /// In the library the keywords go to the Bing service and SearchCompleted is raised when
        /// its answer arrives; here the keywords are ignored and the event is raised at once,
        /// inside this call.
        /// </summary>
        public void Search(string keywords) =>
            SearchCompleted?.Invoke(this, new BingSearchCompletedEventArgs(new SearchRequestResult(RequestResultCode.ServerError)));
    }

    // Colorizers
    public abstract class MapColorizer
    {
        public abstract void ColorizeElement(IColorizerElement element);
    }

    public class ColorizerColorItem
    {
        public ColorizerColorItem() { }
        public ColorizerColorItem(Color color) { Color = color; }
        public Color Color { get; set; }
    }

    public class ColorizerColorItemCollection : Collection<ColorizerColorItem>
    {
        public void AddRange(IEnumerable<ColorizerColorItem> items) { foreach (var i in items) Add(i); }
    }

    public class DoubleCollection : Collection<double>
    {
        public void AddRange(IEnumerable<double> items) { foreach (var i in items) Add(i); }
    }

    public interface IColorizerValueProvider
    {
        double GetValue(object item);
    }

    public class ShapeAttributeValueProvider : IColorizerValueProvider
    {
        public string AttributeName { get; set; }

        public double GetValue(object item)
        {
            var v = (item as MapItem)?.Attributes[AttributeName]?.Value;
            return v == null || v is DBNull ? double.NaN : Convert.ToDouble(v);
        }
    }

    /// <summary>Colours a shape by the range (between RangeStops) its value falls in.</summary>
    public class ChoroplethColorizer : MapColorizer
    {
        public ColorizerColorItemCollection ColorItems { get; } = new ColorizerColorItemCollection();
        public DoubleCollection RangeStops { get; } = new DoubleCollection();
        public IColorizerValueProvider ValueProvider { get; set; }

        public override void ColorizeElement(IColorizerElement element)
        {
            if (ValueProvider == null || ColorItems.Count == 0 || RangeStops.Count < 2) return;
            double v;
            try { v = ValueProvider.GetValue(element); } catch (Exception) { return; }
            for (int i = 0; i + 1 < RangeStops.Count; i++)
                if (v >= RangeStops[i] && v <= RangeStops[i + 1])
                {
                    var color = ColorItems[Math.Min(ColorItems.Count - 1, i * ColorItems.Count / (RangeStops.Count - 1))].Color;
                    element.ColorizerColor = color;
                    if (element is MapShape s) s.Fill = color;
                    return;
                }
        }
    }

    // Legends
    public class LegendStyle
    {
        public Font Font { get; set; }
    }

    public abstract class MapLegendBase
    {
        public string Header { get; set; } = "";
        public string Description { get; set; } = "";
        public LegendStyle HeaderStyle { get; } = new LegendStyle();
        public LegendStyle ItemStyle { get; } = new LegendStyle();
    }

    public class ColorLegendItem
    {
        public Color Color { get; set; }
        public string Text { get; set; } = "";
    }

    public class ColorListLegend : MapLegendBase
    {
        public Collection<ColorLegendItem> CustomItems { get; } = new Collection<ColorLegendItem>();
    }

    public class MapLegendCollection : Collection<MapLegendBase>
    {
        readonly MapControl owner;
        internal MapLegendCollection(MapControl owner) { this.owner = owner; }
        protected override void InsertItem(int index, MapLegendBase item) { base.InsertItem(index, item); owner.Invalidate(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); owner.Invalidate(); }
        protected override void ClearItems() { base.ClearItems(); owner.Invalidate(); }
    }
}
