// Stand-in for the chart library's HTMLGenerator: the features of the SENC under a pixel of a
// view, as HTML pages: "home" lists them, "f1", "f2", ... show one feature with its attributes and
// slaves. Links use the clickevent: scheme; ProcessEvent tells the caller what a link asks for.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Net;
using System.Text;
using ENCX;

namespace EncXCOM
{
    public class HTMLGenerator
    {
        const double PointRadius = 10, LineDistance = 6;
        List<Feature> features = new List<Feature>();
        GeoPoint position;

        public void S57PropertiesAtPoint(S57Draw draw, PixelPoint pixel)
        {
            position = draw.GeoPix.GeoPointFromPixelPoint(pixel);
            features = FeaturesAt(draw, pixel.X, pixel.Y);
        }

        /// <summary>Points and soundings near the pixel, then lines, then the areas holding it; detailed cells first.</summary>
        public static List<Feature> FeaturesAt(S57Draw draw, double x, double y)
        {
            var geo = draw.GeoPix.FromPixel(x, y);
            var all = (draw.Manager?.CellList ?? new List<Cell>()).OrderByDescending(c => c.GetInt("USAGE")).SelectMany(c => c.Features).ToList();
            Func<double[], double[]> px = p => { draw.GeoPix.ToPixel(p[0], p[1], out double a, out double b); return new[] { a, b }; };
            var near = all.Where(f => (f.Geometry == S57FeatureGeometry.FG_Point || f.Geometry == S57FeatureGeometry.FG_Sounding)
                && f.Points.Select(px).Any(p => Math.Sqrt((p[0] - x) * (p[0] - x) + (p[1] - y) * (p[1] - y)) <= PointRadius));
            var lines = all.Where(f => f.Geometry == S57FeatureGeometry.FG_Line
                && f.Points.Select(px).Zip(f.Points.Skip(1).Select(px), (a, b) => Segment.Distance(x, y, a, b)).Any(d => d <= LineDistance));
            var areas = all.Where(f => f.Geometry == S57FeatureGeometry.FG_Area && S57Draw.Contains(f.Points, geo.Lat, geo.Lon));
            return near.Concat(lines).Concat(areas).ToList();
        }

        static string E(string text) => WebUtility.HtmlEncode(text);

        string Link(Feature f)
        {
            var c = S57ObjectClass.Of(f.ObjectClass);
            string name = f.Attribute("OBJNAM");
            return "<a href=\"clickevent:f" + (features.IndexOf(f) + 1) + "\">" + E(c.Description + (name == null ? "" : " " + name)) + "</a> (" + E(S57FeatureIdentifier.Of(f).ToString()) + ")";
        }

        /// <summary>The page at the url; "" for one that does not exist.</summary>
        public string HTML(string url)
        {
            if (position == null) return "";
            var page = new StringBuilder("<html><body>");
            if (url == "home")
            {
                page.Append("<h1>Features at " + E(position.FormattedPosition) + "</h1>");
                if (features.Count == 0) page.Append("<p>No features at this position.</p>");
                else page.Append("<ul>" + string.Concat(features.Select(f => "<li>" + Link(f) + "</li>")) + "</ul>");
            }
            else
            {
                var f = Feature(url);
                if (f == null) return "";
                var c = S57ObjectClass.Of(f.ObjectClass);
                page.Append("<h1>" + E(c.Description) + " (" + E(f.ObjectClass) + ")</h1><p>" + E(S57FeatureIdentifier.Of(f).ToString()) + "</p><table>");
                foreach (var a in f.Attributes)
                    page.Append("<tr><td>" + E(new S57Attribute { Acronym = a.Key }.Name) + "</td><td>" + E(a.Value) + "</td></tr>");
                page.Append("</table>");
                foreach (var s in f.Slaves.Where(features.Contains))
                    page.Append("<p>Slave: " + Link(s) + "</p>");
            }
            page.Append("<p><a href=\"clickevent:back\">Back</a> <a href=\"clickevent:home\">Home</a> <a href=\"clickevent:forward\">Forward</a></p></body></html>");
            return page.ToString();
        }

        Feature Feature(string url) =>
            url.StartsWith("f") && int.TryParse(url.Substring(1), NumberStyles.None, CultureInfo.InvariantCulture, out int n) && n >= 1 && n <= features.Count ? features[n - 1] : null;

        public HTMLAction ProcessEvent(string id)
        {
            switch (id)
            {
                case "home": return HTMLAction.SHA_GoHome;
                case "back": return HTMLAction.SHA_GoBack;
                case "forward": return HTMLAction.SHA_GoForward;
                default: return Feature(id) != null ? HTMLAction.SHA_MightBeUrl : HTMLAction.SHA_DoNothing;
            }
        }
    }
}
