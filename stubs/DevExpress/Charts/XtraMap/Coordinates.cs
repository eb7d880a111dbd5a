// Stand-in for DevExpress.Map's CoordPoint and DevExpress.XtraMap's GeoPoint and MapPoint (DevExpress
// Map coordinates): plain latitude/longitude and screen points.
namespace DevExpress.Map
{
    public abstract class CoordPoint
    {
        public abstract double GetX();
        public abstract double GetY();
        public override string ToString() => GetY().ToString(System.Globalization.CultureInfo.InvariantCulture) + ", " + GetX().ToString(System.Globalization.CultureInfo.InvariantCulture);
    }
}

namespace DevExpress.XtraMap
{
    public class GeoPoint : DevExpress.Map.CoordPoint
    {
        public GeoPoint() { }
        public GeoPoint(double latitude, double longitude) { Latitude = latitude; Longitude = longitude; }
        public double Latitude { get; set; }
        public double Longitude { get; set; }
        public override double GetX() => Longitude;
        public override double GetY() => Latitude;
    }

    public struct MapPoint
    {
        public MapPoint(double x, double y) { X = x; Y = y; }
        public double X { get; set; }
        public double Y { get; set; }
    }
}
