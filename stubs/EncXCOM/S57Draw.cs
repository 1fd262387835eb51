// Stand-in for the chart library's S57Draw: the view of a SENC at a position, scale, size and
// projection, drawn into the device context it is handed. It draws the background, the world
// shoreline (WVS) and the grid with the current palette and settings. The cells' chart data is
// only drawn with an active dongle, which this stand-in never has, so no cell feature is drawn.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Linq;
using ENCX;

namespace EncXCOM
{
    public class S57Draw
    {
        static readonly int[] Scales = { 500, 1000, 2000, 5000, 10000, 20000, 50000, 100000, 200000, 500000, 1000000, 2000000, 5000000, 10000000, 20000000, 50000000 };

        public S57Manager Manager { get; private set; }
        public GeoPix GeoPix { get; } = new GeoPix { Projection = S57Projection.S57Projection_Cylindrical };
        public S57DisplaySettings DisplaySettings { get; } = new S57DisplaySettings();
        public GridDisplaySettings GridDisplaySettings { get; } = new GridDisplaySettings();
        public WVSDisplaySettings WVSDisplaySettings { get; } = new WVSDisplaySettings();
        public DisplayPalette DisplayPalette { get; } = new DisplayPalette();
        public uint BackgroundColour { get; set; } = 0x00B4D7F0;
        public int DisplayScale { get; private set; } = 1000000;
        double pixelSizeMetres = 0.00028;

        public S57Draw() => Update();

        void Update() => GeoPix.MetresPerPixel = DisplayScale * pixelSizeMetres;

        public double PixelSizeMetres
        {
            get => pixelSizeMetres;
            set { pixelSizeMetres = value; Update(); }
        }

        public S57Projection ProjectionType
        {
            set => GeoPix.Projection = value;
        }

        public GeoPoint PositionOfCentre => new GeoPoint(GeoPix.CentreLat, GeoPix.CentreLon);

        public void SetManager(S57Manager manager) => Manager = manager;

        public VPFManager VPFManager { get; private set; }
        public VPFDisplaySettings VPFDisplaySettings { get; } = new VPFDisplaySettings();
        public void SetVPFManager(VPFManager manager) => VPFManager = manager;
        public string VPFFeaturesAtPoint(PixelPoint p) => VpfQueries.Features(VPFManager, VPFDisplaySettings, GeoPix, p);
        public string VPFCoveragesAtPoint(PixelPoint p) => VpfQueries.Coverages(VPFManager, GeoPix, p);

        public PixelSize GetSize() => new PixelSize { Width = GeoPix.Width, Height = GeoPix.Height };

        /// <summary>A resize keeps the rectangle of SetPositionAndScale in view until the view moves.</summary>
        public void SetSize(PixelSize size)
        {
            GeoPix.Width = size.Width;
            GeoPix.Height = size.Height;
            if (fitted != null) SetPositionAndScale(fitted);
        }

        GeoRect fitted;

        static bool IsCentre(PixelPoint p) => p == null || (p.X < 0 && p.Y < 0);

        /// <summary>Places the geographic point at the pixel (the centre for none or -1,-1).</summary>
        public bool SetPosition(GeoPoint geo, PixelPoint pixel)
        {
            fitted = null;
            if (IsCentre(pixel))
            {
                GeoPix.CentreLat = geo.Lat;
                GeoPix.CentreLon = geo.Lon;
                return true;
            }
            for (int i = 0; i < 5; i++)
            {
                GeoPix.ToPixel(geo.Lat, geo.Lon, out double px, out double py);
                var centre = GeoPix.FromPixel(GeoPix.Width / 2.0 + px - pixel.X, GeoPix.Height / 2.0 + py - pixel.Y);
                GeoPix.CentreLat = Math.Max(-89, Math.Min(89, centre.Lat));
                GeoPix.CentreLon = centre.Lon;
            }
            return true;
        }

        /// <summary>Centres the rectangle and picks the scale that shows all of it.</summary>
        public bool SetPositionAndScale(GeoRect rect)
        {
            fitted = rect;
            double lonSpan = rect.LonE - rect.LonW;
            if (lonSpan < 0) lonSpan += 360;
            GeoPix.CentreLat = (rect.LatN + rect.LatS) / 2;
            GeoPix.CentreLon = rect.LonW + lonSpan / 2;
            if (GeoPix.CentreLon > 180) GeoPix.CentreLon -= 360;
            double metresNS = GeoLine.Distance(new GeoPoint(rect.LatS, GeoPix.CentreLon), new GeoPoint(rect.LatN, GeoPix.CentreLon));
            double metresEW = GeoLine.Distance(new GeoPoint(GeoPix.CentreLat, 0), new GeoPoint(GeoPix.CentreLat, lonSpan / 2)) * 2;
            double metresPerPixel = Math.Max(metresNS / GeoPix.Height, metresEW / GeoPix.Width);
            DisplayScale = Math.Max(1, (int)Math.Ceiling(metresPerPixel / pixelSizeMetres));
            Update();
            return true;
        }

        /// <summary>Sets the scale, keeping the geographic point under the anchor pixel where it is.</summary>
        public void SetDisplayScale(int scale, PixelPoint anchor)
        {
            var geo = IsCentre(anchor) ? PositionOfCentre : GeoPix.GeoPointFromPixelPoint(anchor);
            DisplayScale = scale;
            Update();
            SetPosition(geo, anchor);
        }

        /// <summary>
        /// Steps along the usual chart scales: a negative change zooms in, a positive one out. The
        /// new scale is allowed when it differs from the old by at least the smallest change.
        /// </summary>
        public void CalculateNewDisplayScale(out bool allowed, out int newScale, int oldScale, int change, int smallestChange)
        {
            newScale = oldScale;
            for (int i = 0; i < Math.Abs(change); i++)
            {
                int s = newScale;
                newScale = change < 0 ? Scales.Where(x => x < s).DefaultIfEmpty(Scales[0]).Max() : Scales.Where(x => x > s).DefaultIfEmpty(Scales[Scales.Length - 1]).Min();
            }
            allowed = newScale != oldScale && Math.Abs(newScale - oldScale) >= smallestChange;
        }

        // Highlights and area symbols belong to the cells' features, which are not drawn without an
        // active dongle; the stand-in draws north up.
        public void HighlightFeature(S57FeatureIdentifier id, bool clear) { }
        public void HighlightSounding(S57FeatureIdentifier id, double depthMetres, bool clear) { }
        public bool SetDirectionOfUp(double degrees, PixelPoint anchor) => true;
        public void AdjustAreaSymbolOffsets(int cx, int cy) { }

        /// <summary>The least depth of the depth area under the pixel, from the most detailed cell.</summary>
        public bool DepthAtPoint(PixelPoint pixel, out double depthInMetres)
        {
            var geo = GeoPix.GeoPointFromPixelPoint(pixel);
            var area = DepthAreaAt(Manager?.CellList ?? new List<Cell>(), geo.Lat, geo.Lon);
            depthInMetres = area == null ? 0 : LeastDepth(area);
            return area != null;
        }

        public static double LeastDepth(Feature depthArea) => double.Parse(depthArea.Attribute("DRVAL1") ?? "0", CultureInfo.InvariantCulture);

        /// <summary>The shallowest depth area at the position in the most detailed cell that has one there.</summary>
        public static Feature DepthAreaAt(List<Cell> cells, double lat, double lon) =>
            cells.OrderByDescending(c => c.GetInt("USAGE"))
                .Select(c => c.Features.Where(f => f.ObjectClass == "DEPARE" && f.Geometry == S57FeatureGeometry.FG_Area && Contains(f.Points, lat, lon)).OrderBy(LeastDepth).FirstOrDefault())
                .FirstOrDefault(f => f != null);

        /// <summary>Whether a ring of lat/lon points holds the position (even-odd rule).</summary>
        public static bool Contains(List<double[]> ring, double lat, double lon)
        {
            bool inside = false;
            for (int i = 0, j = ring.Count - 1; i < ring.Count; j = i++)
                if ((ring[i][0] > lat) != (ring[j][0] > lat) &&
                    lon < (ring[j][1] - ring[i][1]) * (lat - ring[i][0]) / (ring[j][0] - ring[i][0]) + ring[i][1])
                    inside = !inside;
            return inside;
        }

        /// <summary>Draws into the device context the control hands over (see GraphicsFromHdc).</summary>
        public void Draw(int hdc)
        {
            using (var g = GraphicsFromHdc(hdc)) Render(g);
        }

        /// <summary>
        /// On Mono the HDC of a Graphics is its libgdiplus pointer, and the control hands only its
        /// low 32 bits; the upper bits are those of a Graphics made here on the same heap.
        /// </summary>
        internal static Graphics GraphicsFromHdc(int hdc)
        {
            using (var bitmap = new Bitmap(1, 1))
            using (var probe = Graphics.FromImage(bitmap))
            {
                IntPtr h = probe.GetHdc();
                long full = (h.ToInt64() & ~0xFFFFFFFFL) | (uint)hdc;
                probe.ReleaseHdc(h);
                return Graphics.FromHdc(new IntPtr(full));
            }
        }

        /// <summary>A 0xTTRRGGBB colour (TT the transparency) as the palette shows it.</summary>
        Color Colour(uint c)
        {
            double light = DisplayPalette.PalType == PaletteType.PalDusk ? 0.55 : DisplayPalette.PalType >= PaletteType.PalNight ? 0.25 : 1;
            return Color.FromArgb(255 - (int)(c >> 24), (int)(((c >> 16) & 255) * light), (int)(((c >> 8) & 255) * light), (int)((c & 255) * light));
        }

        PointF[] Pixels(IEnumerable<double[]> points) => points.Select(p => { GeoPix.ToPixel(p[0], p[1], out double x, out double y); return new PointF((float)x, (float)y); }).ToArray();

        public void Render(Graphics g)
        {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            using (var sea = new SolidBrush(Colour(BackgroundColour)))
                g.FillRectangle(sea, 0, 0, GeoPix.Width, GeoPix.Height);
            var w = WVSDisplaySettings;
            foreach (var e in Manager?.Shoreline ?? new List<ShorelineElement>())
            {
                var points = Pixels(e.Points);
                if (points.Length < 2) continue;
                switch (e.Kind)
                {
                    case "LAND": Area(g, points, w.LandColour, w.LandOutlineColour, w.LandOutlineWidth); break;
                    case "ANTARCTICA": Area(g, points, w.AntarcticaColour, w.AntarcticaOutlineColour, w.LandOutlineWidth); break;
                    case "LAKE": Area(g, points, w.LakeColour, w.LakeOutlineColour, w.LakeOutlineWidth); break;
                    case "RIVER": Line(g, points, w.RiverColour, w.RiverWidth, PenStyle.PS_Solid); break;
                    case "BORDER": Line(g, points, w.BorderColour, w.BorderWidth, PenStyle.PS_Solid); break;
                }
            }
            if (GridDisplaySettings.Show) DrawGrid(g);
        }

        void Area(Graphics g, PointF[] points, uint fill, uint outline, float width)
        {
            if (points.Length < 3) return;
            using (var brush = new SolidBrush(Colour(fill))) g.FillPolygon(brush, points);
            using (var pen = new Pen(Colour(outline), width)) g.DrawPolygon(pen, points);
        }

        void Line(Graphics g, PointF[] points, uint colour, float width, PenStyle style)
        {
            using (var pen = new Pen(Colour(colour), width))
            {
                if (style == PenStyle.PS_Dashed) pen.DashStyle = DashStyle.Dash;
                g.DrawLines(pen, points);
            }
        }

        static readonly double[] GridSteps = { 1 / 60.0, 2 / 60.0, 5 / 60.0, 10 / 60.0, 0.5, 1, 2, 5, 10, 20, 30 };

        /// <summary>Meridians and parallels: pen 1 every step, pen 2 halfway, pen 3 every tenth.</summary>
        void DrawGrid(Graphics g)
        {
            GeoPix.Extent(out double latS, out double latN, out double lonW, out double lonE);
            double step = GridSteps.FirstOrDefault(s => (lonE - lonW) / s <= 8 && (latN - latS) / s <= 8);
            if (step == 0) step = 30;
            double pixelsPerStep = step / Math.Max(1e-9, lonE - lonW) * GeoPix.Width;
            var grid = GridDisplaySettings;
            foreach (var level in new[] { Tuple.Create(step / 10, grid.GridPen3, 150.0), Tuple.Create(step / 2, grid.GridPen2, 60.0), Tuple.Create(step, grid.GridPen1, 0.0) })
            {
                if (pixelsPerStep < level.Item3) continue;
                for (double lon = Math.Ceiling(lonW / level.Item1) * level.Item1; lon <= lonE; lon += level.Item1)
                    Line(g, Pixels(Enumerable.Range(0, 21).Select(i => new[] { latS + (latN - latS) * i / 20, lon })), level.Item2.Colour, level.Item2.Width, level.Item2.Style);
                for (double lat = Math.Ceiling(latS / level.Item1) * level.Item1; lat <= latN; lat += level.Item1)
                    Line(g, Pixels(Enumerable.Range(0, 21).Select(i => new[] { lat, lonW + (lonE - lonW) * i / 20 })), level.Item2.Colour, level.Item2.Width, level.Item2.Style);
            }
            if (!grid.ShowLabels) return;
            using (var font = new Font(FontFamily.GenericSansSerif, 8))
            using (var brush = new SolidBrush(Colour(grid.LabelColour)))
            {
                for (double lon = Math.Ceiling(lonW / step) * step; lon <= lonE; lon += step)
                {
                    GeoPix.ToPixel(GeoPix.CentreLat, lon, out double x, out _);
                    g.DrawString(Label(lon, 'E', 'W'), font, brush, (float)x + 2, 2);
                }
                for (double lat = Math.Ceiling(latS / step) * step; lat <= latN; lat += step)
                {
                    GeoPix.ToPixel(lat, GeoPix.CentreLon, out _, out double y);
                    g.DrawString(Label(lat, 'N', 'S'), font, brush, 2, (float)y + 2);
                }
            }
        }

        static string Label(double degrees, char positive, char negative)
        {
            int minutes = (int)Math.Round(Math.Abs(degrees) * 60);
            return string.Format(CultureInfo.InvariantCulture, "{0}°{1:00}'{2}", minutes / 60, minutes % 60, degrees < 0 ? negative : positive);
        }
    }
}
