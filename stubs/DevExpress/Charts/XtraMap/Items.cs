// Stand-in for DevExpress.XtraMap's map items (DevExpress Map for WinForms): items keep their
// attributes, fill, stroke, texts, location and selection, so the code's results can be read back.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using DevExpress.Map;

namespace DevExpress.XtraMap
{
    public interface IColorizerElement
    {
        Color ColorizerColor { get; set; }
    }

    public class MapItemAttribute
    {
        public string Name { get; set; }
        public object Value { get; set; }
        public Type Type { get; set; }
    }

    public class MapItemAttributeCollection : Collection<MapItemAttribute>
    {
        /// <summary>The attribute of that name, or Nothing.</summary>
        public MapItemAttribute this[string name]
        {
            get
            {
                foreach (var a in this) if (string.Equals(a.Name, name, StringComparison.OrdinalIgnoreCase)) return a;
                return null;
            }
        }
    }

    public abstract class MapItem : IColorizerElement
    {
        public MapItemAttributeCollection Attributes { get; internal set; } = new MapItemAttributeCollection();
        public bool Visible { get; set; } = true;
        public object Tag { get; set; }
        public string ToolTipPattern { get; set; }
        public Color ColorizerColor { get; set; } = Color.Empty;
        public Color Fill { get; set; } = Color.Empty;
        /// <summary>The layer the item is shown on, once it is.</summary>
        public MapItemsLayerBase Layer { get; internal set; }
        internal bool Selected { get; set; }

        /// <summary>item("NAME"): the attribute of that name (the selection handlers read it so).</summary>
        public MapItemAttribute this[string attributeName] => Attributes[attributeName];
    }

    /// <summary>An item shown at one point.</summary>
    public abstract class MapPointer : MapItem
    {
        CoordPoint location = new GeoPoint();
        public CoordPoint Location { get => location; set { location = value; Layer?.Map?.Invalidate(); } }
        public string Text { get; set; } = "";
        public Image Image { get; set; }
        public int ImageIndex { get; set; } = -1;
        public Font Font { get; set; }
    }

    public class MapPushpin : MapPointer { }
    public class MapCustomElement : MapPointer { }

    public abstract class MapShape : MapItem
    {
        public Color Stroke { get; set; } = Color.Empty;
        public int StrokeWidth { get; set; } = 1;
    }

    public class MapDot : MapShape
    {
        public CoordPoint Location { get; set; } = new GeoPoint();
        public double Size { get; set; } = 8;
    }

    public class MapPathSegment
    {
        public List<CoordPoint> Points { get; } = new List<CoordPoint>();
    }

    public class MapPath : MapShape
    {
        public List<MapPathSegment> Segments { get; } = new List<MapPathSegment>();
    }

    public class MapItemCollection : Collection<MapItem>
    {
        public void AddRange(IEnumerable<MapItem> items) { foreach (var i in items) Add(i); }
    }
}
