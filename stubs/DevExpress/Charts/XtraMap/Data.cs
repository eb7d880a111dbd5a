// Stand-in for DevExpress.XtraMap's data adapters (DevExpress Map for WinForms): each adapter turns
// what it is given (items, rows of a list, SQL geometry text, shapefile bytes) into map items kept in
// Items, so the layers colour and show them and the code reads them back.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Text.RegularExpressions;

namespace DevExpress.XtraMap
{
    public enum FieldValueType { String, Double }

    public abstract class MapDataAdapterBase
    {
        /// <summary>The map items the adapter gives its layer.</summary>
        public MapItemCollection Items => GetItems();
        internal abstract MapItemCollection GetItems();
    }

    public class MapItemStorage : MapDataAdapterBase
    {
        readonly MapItemCollection items = new MapItemCollection();
        internal override MapItemCollection GetItems() => items;
    }

    public class MapItemAttributeMapping
    {
        public string Name { get; set; }
        public string Member { get; set; }
        public FieldValueType ValueType { get; set; }
    }

    public class MapItemMappingInfo
    {
        public string Latitude { get; set; }
        public string Longitude { get; set; }
    }

    /// <summary>One custom element (the item type the code's click handlers expect) for each row of
    /// DataSource, at its Latitude/Longitude columns, with the mapped columns as attributes.</summary>
    public class ListSourceDataAdapter : MapDataAdapterBase
    {
        object dataSource;
        MapItemCollection items;

        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; items = null; }
        }

        public MapItemMappingInfo Mappings { get; } = new MapItemMappingInfo();
        public Collection<MapItemAttributeMapping> AttributeMappings { get; } = new Collection<MapItemAttributeMapping>();

        internal override MapItemCollection GetItems()
        {
            if (items != null) return items;
            items = new MapItemCollection();
            IEnumerable rows = DataSource is System.Data.DataTable t ? t.DefaultView : DataSource as IEnumerable;
            if (rows == null) return items;
            foreach (var row in rows)
            {
                var element = new MapCustomElement { Location = new GeoPoint(ToDouble(Field(row, Mappings.Latitude)), ToDouble(Field(row, Mappings.Longitude))) };
                foreach (var m in AttributeMappings)
                    element.Attributes.Add(new MapItemAttribute { Name = m.Name, Value = Field(row, m.Member) });
                items.Add(element);
            }
            return items;
        }

        static object Field(object row, string member)
        {
            if (string.IsNullOrEmpty(member)) return null;
            var p = TypeDescriptor.GetProperties(row).Find(member, true);
            return p?.GetValue(row);
        }

        static double ToDouble(object v)
        {
            if (v == null || v is DBNull) return 0;
            if (v is string s) return double.TryParse(s.Replace(',', '.'), NumberStyles.Float, CultureInfo.InvariantCulture, out var d) ? d : 0;
            return Convert.ToDouble(v, CultureInfo.InvariantCulture);
        }
    }

    /// <summary>A geometry given as well-known text, with its attributes.</summary>
    public class SqlGeometryItem
    {
        public SqlGeometryItem() { }
        public SqlGeometryItem(string wktString, int srid) { WktString = wktString; Srid = srid; }
        public string WktString { get; set; }
        public int Srid { get; set; }
        public MapItemAttributeCollection Attributes { get; } = new MapItemAttributeCollection();
    }

    /// <summary>Keeps SQL geometries; its map items are paths (or dots, for points) drawn from the
    /// text, sharing each geometry's attributes.</summary>
    public class SqlGeometryItemStorage : MapDataAdapterBase
    {
        readonly Dictionary<SqlGeometryItem, MapItem> made = new Dictionary<SqlGeometryItem, MapItem>();
        public new Collection<SqlGeometryItem> Items { get; } = new Collection<SqlGeometryItem>();

        internal override MapItemCollection GetItems()
        {
            var items = new MapItemCollection();
            foreach (var g in Items)
            {
                if (!made.TryGetValue(g, out var item))
                {
                    item = Wkt.ToItem(g.WktString);
                    item.Attributes = g.Attributes;
                    made[g] = item;
                }
                items.Add(item);
            }
            return items;
        }
    }

    static class Wkt
    {
        static readonly Regex Ring = new Regex(@"\(\s*(-?[\d.]+(?:[eE][-+]?\d+)?\s+-?[\d.]+(?:[eE][-+]?\d+)?(?:\s*,\s*-?[\d.]+(?:[eE][-+]?\d+)?\s+-?[\d.]+(?:[eE][-+]?\d+)?)*)\s*\)");

        internal static MapItem ToItem(string wkt)
        {
            wkt = wkt ?? "";
            var rings = new List<List<GeoPoint>>();
            foreach (Match m in Ring.Matches(wkt))
            {
                var ring = new List<GeoPoint>();
                foreach (var pair in m.Groups[1].Value.Split(','))
                {
                    var xy = pair.Trim().Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                    ring.Add(new GeoPoint(double.Parse(xy[1], CultureInfo.InvariantCulture), double.Parse(xy[0], CultureInfo.InvariantCulture)));
                }
                rings.Add(ring);
            }
            if (wkt.TrimStart().StartsWith("POINT", StringComparison.OrdinalIgnoreCase) && rings.Count == 1 && rings[0].Count == 1)
                return new MapDot { Location = rings[0][0] };
            var path = new MapPath();
            foreach (var r in rings)
            {
                var seg = new MapPathSegment();
                seg.Points.AddRange(r);
                path.Segments.Add(seg);
            }
            return path;
        }
    }

    public class ItemsLoadedEventArgs : EventArgs
    {
        public ItemsLoadedEventArgs(IEnumerable<MapItem> items) { Items = items; }
        public IEnumerable<MapItem> Items { get; }
    }

    public delegate void ItemsLoadedEventHandler(object sender, ItemsLoadedEventArgs e);

    /// <summary>Reads a shapefile (.shp geometry and .dbf attributes): polygons and lines become
    /// paths, points become dots, each with its record's fields as attributes.</summary>
    public class ShapefileDataAdapter : MapDataAdapterBase
    {
        MapItemCollection items;
        Uri fileUri;

        public event ItemsLoadedEventHandler ItemsLoaded;

        /// <summary>A file: URI of the .shp; its .dbf is read from beside it.</summary>
        public Uri FileUri
        {
            get => fileUri;
            set { fileUri = value; items = null; }
        }

        public void LoadFromStream(Stream shapeData, Stream attributeData)
        {
            items = Shapefile.Read(shapeData, attributeData);
            ItemsLoaded?.Invoke(this, new ItemsLoadedEventArgs(items));
        }

        internal override MapItemCollection GetItems()
        {
            if (items == null && fileUri != null)
            {
                string shp = fileUri.IsAbsoluteUri ? fileUri.LocalPath : fileUri.OriginalString.Replace("file:", "");
                string dbf = Path.ChangeExtension(shp, ".dbf");
                using (var s = File.OpenRead(shp))
                using (var d = File.Exists(dbf) ? File.OpenRead(dbf) : null)
                    LoadFromStream(s, d);
            }
            return items ?? new MapItemCollection();
        }
    }

    static class Shapefile
    {
        internal static MapItemCollection Read(Stream shp, Stream dbf)
        {
            var records = dbf != null ? ReadDbf(dbf) : new List<List<MapItemAttribute>>();
            var items = new MapItemCollection();
            var r = new BinaryReader(shp);
            r.ReadBytes(100);
            int n = 0;
            while (shp.Position + 8 <= shp.Length)
            {
                r.ReadBytes(4);
                int length = BigEndian(r.ReadBytes(4)) * 2;
                byte[] content = r.ReadBytes(length);
                var c = new BinaryReader(new MemoryStream(content));
                int type = c.ReadInt32();
                MapItem item;
                if (type == 1 || type == 11 || type == 21)
                {
                    double x = c.ReadDouble(), y = c.ReadDouble();
                    item = new MapDot { Location = new GeoPoint(y, x) };
                }
                else if (type == 3 || type == 5 || type == 13 || type == 15 || type == 23 || type == 25)
                {
                    c.ReadBytes(32);
                    int parts = c.ReadInt32(), points = c.ReadInt32();
                    var starts = new int[parts];
                    for (int i = 0; i < parts; i++) starts[i] = c.ReadInt32();
                    var pts = new GeoPoint[points];
                    for (int i = 0; i < points; i++) { double x = c.ReadDouble(), y = c.ReadDouble(); pts[i] = new GeoPoint(y, x); }
                    var path = new MapPath();
                    for (int p = 0; p < parts; p++)
                    {
                        var seg = new MapPathSegment();
                        int end = p + 1 < parts ? starts[p + 1] : points;
                        for (int i = starts[p]; i < end; i++) seg.Points.Add(pts[i]);
                        path.Segments.Add(seg);
                    }
                    item = path;
                }
                else { n++; continue; }
                if (n < records.Count) foreach (var a in records[n]) item.Attributes.Add(a);
                items.Add(item);
                n++;
            }
            return items;
        }

        static int BigEndian(byte[] b) => (b[0] << 24) | (b[1] << 16) | (b[2] << 8) | b[3];

        static List<List<MapItemAttribute>> ReadDbf(Stream dbf)
        {
            var r = new BinaryReader(dbf);
            var header = r.ReadBytes(32);
            int count = BitConverter.ToInt32(header, 4), headerLength = BitConverter.ToInt16(header, 8), recordLength = BitConverter.ToInt16(header, 10);
            var enc = System.Text.Encoding.GetEncoding(28591);
            var fields = new List<(string Name, char Type, int Length)>();
            while (true)
            {
                var f = r.ReadBytes(32);
                if (f.Length < 32 || f[0] == 0x0D) break;
                fields.Add((enc.GetString(f, 0, 11).Split('\0')[0], (char)f[11], f[16]));
            }
            dbf.Position = headerLength;
            var result = new List<List<MapItemAttribute>>();
            for (int i = 0; i < count; i++)
            {
                var rec = r.ReadBytes(recordLength);
                if (rec.Length < recordLength) break;
                var attrs = new List<MapItemAttribute>();
                int pos = 1;
                foreach (var f in fields)
                {
                    string text = enc.GetString(rec, pos, f.Length).Trim();
                    pos += f.Length;
                    object value = text;
                    Type type = typeof(string);
                    if (f.Type == 'N' || f.Type == 'F')
                    {
                        type = typeof(double);
                        value = double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out var d) ? (object)d : null;
                    }
                    attrs.Add(new MapItemAttribute { Name = f.Name, Value = value, Type = type });
                }
                result.Add(attrs);
            }
            return result;
        }
    }
}
