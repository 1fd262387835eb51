// Stand-in for the chart library's geometry objects: geographic points, lines, areas and
// rectangles, pixel points and sizes, the collections of them, and GeoPix, the projection between
// geographic and pixel positions of one S57Draw (cylindrical, Mercator or tangential about the
// view's centre, at the view's scale).
using System;
using System.Collections;
using System.Collections.Generic;
using ENCX;

namespace EncXCOM
{
    /// <summary>An enumerable list with Count, as the library's collections are.</summary>
    public class Collection : IEnumerable
    {
        public readonly ArrayList Items = new ArrayList();
        public int Count => Items.Count;
        public IEnumerator GetEnumerator() => Items.GetEnumerator();
    }

    public class GeoPoint
    {
        public double Lat { get; set; }
        public double Lon { get; set; }

        public GeoPoint() { }
        public GeoPoint(double lat, double lon) { Lat = lat; Lon = lon; }

        public string FormattedPosition => Format(Lat, 'N', 'S') + " " + Format(Lon, 'E', 'W');

        static string Format(double degrees, char positive, char negative)
        {
            double a = Math.Abs(degrees);
            int d = (int)a;
            return string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}°{1:00.000}'{2}", d, (a - d) * 60, degrees < 0 ? negative : positive);
        }

        /// <summary>Reads "lat lon" in decimal degrees, or the FormattedPosition form.</summary>
        public void ParseLatLon(string text)
        {
            var parts = text.Trim().Split(new[] { ' ', ',' }, StringSplitOptions.RemoveEmptyEntries);
            if (parts.Length != 2) throw new FormatException("Not a position: " + text);
            Lat = ParseDegrees(parts[0]);
            Lon = ParseDegrees(parts[1]);
        }

        static double ParseDegrees(string text)
        {
            var c = System.Globalization.CultureInfo.InvariantCulture;
            char hemisphere = char.ToUpperInvariant(text[text.Length - 1]);
            if (!"NSEW".Contains(hemisphere.ToString())) return double.Parse(text, c);
            var dm = text.Substring(0, text.Length - 1).TrimEnd('\'').Split('°');
            double value = double.Parse(dm[0], c) + (dm.Length > 1 ? double.Parse(dm[1], c) / 60 : 0);
            return hemisphere == 'S' || hemisphere == 'W' ? -value : value;
        }
    }

    public class GeoPoints : Collection
    {
        public void Add(GeoPoint point) => Items.Add(point);
        public void AddLatLon(double lat, double lon) => Items.Add(new GeoPoint(lat, lon));
        public void Clear() => Items.Clear();
        /// <summary>Numbered from 1, as the library's collections are.</summary>
        public GeoPoint get_Item(int index) => (GeoPoint)Items[index - 1];
    }

    public class GeoRect
    {
        public double LatN { get; set; }
        public double LatS { get; set; }
        public double LonE { get; set; }
        public double LonW { get; set; }
    }

    public class GeoLine
    {
        public GeoLineType LineType { get; set; } = GeoLineType.GL_GreatCircle;
        public GeoPoint Point1 { get; set; } = new GeoPoint();
        public GeoPoint Point2 { get; set; } = new GeoPoint();

        /// <summary>Points along the line, at most about the given metres apart.</summary>
        public IEnumerable<GeoPoint> Densify(double step = 1000)
        {
            int n = Math.Max(1, Math.Min(20000, (int)Math.Ceiling(Distance(Point1, Point2) / step)));
            for (int i = 0; i <= n; i++)
                yield return LineType == GeoLineType.GL_Rhumb ? Rhumb(Point1, Point2, (double)i / n) : GreatCircle(Point1, Point2, (double)i / n);
        }

        public const double EarthRadius = 6378137;
        static double Rad(double d) => d * Math.PI / 180;
        static double Deg(double r) => r * 180 / Math.PI;

        /// <summary>Great-circle distance in metres.</summary>
        public static double Distance(GeoPoint a, GeoPoint b)
        {
            double dLat = Rad(b.Lat - a.Lat), dLon = Rad(b.Lon - a.Lon);
            double h = Math.Pow(Math.Sin(dLat / 2), 2) + Math.Cos(Rad(a.Lat)) * Math.Cos(Rad(b.Lat)) * Math.Pow(Math.Sin(dLon / 2), 2);
            return 2 * EarthRadius * Math.Asin(Math.Min(1, Math.Sqrt(h)));
        }

        static GeoPoint GreatCircle(GeoPoint a, GeoPoint b, double f)
        {
            double d = Distance(a, b) / EarthRadius;
            if (d < 1e-12) return new GeoPoint(a.Lat, a.Lon);
            double A = Math.Sin((1 - f) * d) / Math.Sin(d), B = Math.Sin(f * d) / Math.Sin(d);
            double x = A * Math.Cos(Rad(a.Lat)) * Math.Cos(Rad(a.Lon)) + B * Math.Cos(Rad(b.Lat)) * Math.Cos(Rad(b.Lon));
            double y = A * Math.Cos(Rad(a.Lat)) * Math.Sin(Rad(a.Lon)) + B * Math.Cos(Rad(b.Lat)) * Math.Sin(Rad(b.Lon));
            double z = A * Math.Sin(Rad(a.Lat)) + B * Math.Sin(Rad(b.Lat));
            return new GeoPoint(Deg(Math.Atan2(z, Math.Sqrt(x * x + y * y))), Deg(Math.Atan2(y, x)));
        }

        static GeoPoint Rhumb(GeoPoint a, GeoPoint b, double f)
        {
            double dLon = b.Lon - a.Lon;
            if (dLon > 180) dLon -= 360; else if (dLon < -180) dLon += 360;
            double ya = Math.Log(Math.Tan(Math.PI / 4 + Rad(a.Lat) / 2)), yb = Math.Log(Math.Tan(Math.PI / 4 + Rad(b.Lat) / 2));
            double lat = Deg(2 * Math.Atan(Math.Exp(ya + f * (yb - ya))) - Math.PI / 2);
            double lon = a.Lon + f * dLon;
            return new GeoPoint(lat, lon > 180 ? lon - 360 : lon < -180 ? lon + 360 : lon);
        }
    }

    public class GeoArea
    {
        public GeoPoints Points { get; } = new GeoPoints();
    }

    public class PixelPoint
    {
        public float X { get; set; }
        public float Y { get; set; }
    }

    public class PixelPoints : Collection
    {
    }

    public class PixelSize
    {
        public int Width { get; set; }
        public int Height { get; set; }
    }

    public class PixelRect
    {
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
    }

    /// <summary>The projection of a view: its centre, scale, size and projection type.</summary>
    public class GeoPix
    {
        public double CentreLat, CentreLon;
        public int Width = 100, Height = 100;
        /// <summary>Ground metres a pixel covers at the centre.</summary>
        public double MetresPerPixel = 1;
        public S57Projection Projection = S57Projection.S57Projection_Mercator;

        public bool PointInView { get; private set; }

        const double R = GeoLine.EarthRadius;
        static double Rad(double d) => d * Math.PI / 180;
        static double Deg(double r) => r * 180 / Math.PI;
        static double MercatorY(double lat) => Math.Log(Math.Tan(Math.PI / 4 + Rad(Math.Max(-85, Math.Min(85, lat))) / 2));

        /// <summary>Ground metres east and north of the centre on the projection plane.</summary>
        public void Project(double lat, double lon, out double x, out double y)
        {
            double dLon = lon - CentreLon;
            while (dLon > 180) dLon -= 360;
            while (dLon < -180) dLon += 360;
            double f0 = Rad(CentreLat), f = Rad(lat), l = Rad(dLon);
            switch (Projection)
            {
                case S57Projection.S57Projection_Cylindrical:
                    x = R * l * Math.Cos(f0); y = R * (f - f0);
                    break;
                case S57Projection.S57Projection_Mercator:
                    x = R * l * Math.Cos(f0); y = R * Math.Cos(f0) * (MercatorY(lat) - MercatorY(CentreLat));
                    break;
                default: // stereographic on the plane touching the earth at the centre
                    double k = 2 / (1 + Math.Sin(f0) * Math.Sin(f) + Math.Cos(f0) * Math.Cos(f) * Math.Cos(l));
                    x = R * k * Math.Cos(f) * Math.Sin(l); y = R * k * (Math.Cos(f0) * Math.Sin(f) - Math.Sin(f0) * Math.Cos(f) * Math.Cos(l));
                    break;
            }
        }

        public void Unproject(double x, double y, out double lat, out double lon)
        {
            double f0 = Rad(CentreLat);
            switch (Projection)
            {
                case S57Projection.S57Projection_Cylindrical:
                    lat = CentreLat + Deg(y / R); lon = CentreLon + Deg(x / (R * Math.Cos(f0)));
                    break;
                case S57Projection.S57Projection_Mercator:
                    lon = CentreLon + Deg(x / (R * Math.Cos(f0)));
                    lat = Deg(2 * Math.Atan(Math.Exp(y / (R * Math.Cos(f0)) + MercatorY(CentreLat))) - Math.PI / 2);
                    break;
                default:
                    double rho = Math.Sqrt(x * x + y * y), c = 2 * Math.Atan(rho / (2 * R));
                    if (rho < 1e-9) { lat = CentreLat; lon = CentreLon; break; }
                    lat = Deg(Math.Asin(Math.Cos(c) * Math.Sin(f0) + y * Math.Sin(c) * Math.Cos(f0) / rho));
                    lon = CentreLon + Deg(Math.Atan2(x * Math.Sin(c), rho * Math.Cos(f0) * Math.Cos(c) - y * Math.Sin(f0) * Math.Sin(c)));
                    break;
            }
            while (lon > 180) lon -= 360;
            while (lon < -180) lon += 360;
        }

        public void ToPixel(double lat, double lon, out double px, out double py)
        {
            Project(lat, lon, out double x, out double y);
            px = Width / 2.0 + x / MetresPerPixel;
            py = Height / 2.0 - y / MetresPerPixel;
        }

        public GeoPoint FromPixel(double px, double py)
        {
            Unproject((px - Width / 2.0) * MetresPerPixel, (Height / 2.0 - py) * MetresPerPixel, out double lat, out double lon);
            return new GeoPoint(lat, lon);
        }

        public GeoPoint GeoPointFromPixelPoint(PixelPoint p) => FromPixel(p.X, p.Y);

        public PixelPoint Point(GeoPoint g)
        {
            ToPixel(g.Lat, g.Lon, out double px, out double py);
            PointInView = px >= 0 && py >= 0 && px < Width && py < Height;
            return new PixelPoint { X = (float)px, Y = (float)py };
        }

        public Collection Line(GeoLine line) => Pieces(line.Densify(), false);

        public Collection Area(GeoArea area)
        {
            var ring = new List<GeoPoint>();
            foreach (GeoPoint p in area.Points) ring.Add(p);
            return Pieces(ring, true);
        }

        /// <summary>Pixel pieces of a line of points, split where it crosses the 180th meridian.</summary>
        Collection Pieces(IEnumerable<GeoPoint> points, bool area)
        {
            var pieces = new Collection();
            var piece = new PixelPoints();
            GeoPoint last = null;
            foreach (var p in points)
            {
                if (last != null && Math.Abs(p.Lon - last.Lon) > 180 && piece.Count > 0)
                {
                    pieces.Items.Add(piece);
                    piece = new PixelPoints();
                }
                ToPixel(p.Lat, p.Lon, out double px, out double py);
                piece.Items.Add(new PixelPoint { X = (float)px, Y = (float)py });
                last = p;
            }
            if (piece.Count > 0) pieces.Items.Add(piece);
            return pieces;
        }

        /// <summary>The geographic extent of the view.</summary>
        public void Extent(out double latS, out double latN, out double lonW, out double lonE)
        {
            latS = lonW = double.MaxValue; latN = lonE = double.MinValue;
            foreach (var corner in new[] { FromPixel(0, 0), FromPixel(Width, 0), FromPixel(0, Height), FromPixel(Width, Height), FromPixel(Width / 2.0, 0), FromPixel(Width / 2.0, Height) })
            {
                latS = Math.Min(latS, corner.Lat); latN = Math.Max(latN, corner.Lat);
                lonW = Math.Min(lonW, corner.Lon); lonE = Math.Max(lonE, corner.Lon);
            }
        }
    }

    /// <summary>A point and a segment from a to b in a plane (pixels, or metres about a position).</summary>
    static class Segment
    {
        /// <summary>How far along the segment (0 to 1) its nearest point to x, y lies.</summary>
        public static double Nearest(double x, double y, double[] a, double[] b)
        {
            double dx = b[0] - a[0], dy = b[1] - a[1], len = dx * dx + dy * dy;
            return len == 0 ? 0 : Math.Max(0, Math.Min(1, ((x - a[0]) * dx + (y - a[1]) * dy) / len));
        }

        public static double Distance(double x, double y, double[] a, double[] b)
        {
            double t = Nearest(x, y, a, b), ex = a[0] + t * (b[0] - a[0]) - x, ey = a[1] + t * (b[1] - a[1]) - y;
            return Math.Sqrt(ex * ex + ey * ey);
        }
    }
}
