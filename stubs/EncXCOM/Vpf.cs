// Stand-in for the chart library's VPF (DNC) objects: VPFManager with its iterator guide of
// databases, libraries and coverages, the VPF display settings and feature set, and the VPF
// catalogue observer. The real VPF format is not written; the stand-in reads its own plain form:
// a VPF folder holds a folder a database, each holds a folder a library, and each library holds
// one file NAME.cov a coverage:
//   DESCRIPTION Hydrography
//   USE yes|no                      (whether the coverage is drawn and queried at first)
//   FEATURE NODE|TEXT|EDGE|FACE CLASS lat lon, lat lon, ... [| ATTR=value ...]
// VPF chart data is drawn only with an active dongle, which this stand-in never has; settings and
// queries work.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using ENCX;

namespace EncXCOM
{
    public class VPFIteratorGuide_CoverageUse
    {
        public string Name, Database, Library;
        public string Description { get; set; } = "";
        public bool Use { get; set; } = true;
        public readonly List<Tuple<VPFFeatureType, string, List<double[]>, string>> Features = new List<Tuple<VPFFeatureType, string, List<double[]>, string>>();

        public static VPFIteratorGuide_CoverageUse Read(string path, string database, string library)
        {
            var coverage = new VPFIteratorGuide_CoverageUse { Name = Path.GetFileNameWithoutExtension(path), Database = database, Library = library };
            foreach (var raw in File.ReadAllLines(path))
            {
                string line = raw.Trim();
                if (line.Length == 0 || line.StartsWith("#")) continue;
                int sp = line.IndexOf(' ');
                string key = line.Substring(0, sp), rest = line.Substring(sp + 1).Trim();
                if (key == "DESCRIPTION") coverage.Description = rest;
                else if (key == "USE") coverage.Use = rest == "yes";
                else if (key == "FEATURE")
                {
                    var parts = rest.Split(new[] { '|' }, 2);
                    var head = parts[0].Trim().Split(new[] { ' ' }, 3);
                    var type = (VPFFeatureType)Enum.Parse(typeof(VPFFeatureType), "FT_" + head[0].Substring(0, 1) + head[0].Substring(1).ToLowerInvariant());
                    var points = head[2].Split(',').Select(p => p.Trim().Split(' ').Select(s => double.Parse(s, CultureInfo.InvariantCulture)).ToArray()).ToList();
                    coverage.Features.Add(Tuple.Create(type, head[1], points, parts.Length > 1 ? parts[1].Trim() : ""));
                }
                else throw new FormatException(Path.GetFileName(path) + ": not a coverage line: " + line);
            }
            return coverage;
        }
    }

    public class VPFIteratorGuide_LibraryUse : Collection
    {
    }

    public class VPFIteratorGuide_DatabaseUse : Collection
    {
    }

    public class VPFIteratorGuide : Collection
    {
        public IEnumerable<VPFIteratorGuide_CoverageUse> Coverages =>
            Items.Cast<Collection>().SelectMany(d => d.Items.Cast<Collection>()).SelectMany(l => l.Items.Cast<VPFIteratorGuide_CoverageUse>());
    }

    public class VPFManager
    {
        internal readonly List<CatalogueObserver> Observers = new List<CatalogueObserver>();

        /// <summary>The databases, libraries and coverages of the open folder; their Use values stay.</summary>
        public VPFIteratorGuide IteratorGuide { get; private set; } = new VPFIteratorGuide();

        public void OpenVenc(Library library, string chartFolder)
        {
            string folder = Paths.Resolve(chartFolder);
            if (!Directory.Exists(folder)) throw new DirectoryNotFoundException("VPF folder not found: " + chartFolder);
            var guide = new VPFIteratorGuide();
            foreach (var db in Directory.GetDirectories(folder).OrderBy(d => d, StringComparer.Ordinal))
            {
                var dbUse = new VPFIteratorGuide_DatabaseUse();
                foreach (var lib in Directory.GetDirectories(db).OrderBy(d => d, StringComparer.Ordinal))
                {
                    var libUse = new VPFIteratorGuide_LibraryUse();
                    foreach (var cov in Directory.GetFiles(lib, "*.cov").OrderBy(f => f, StringComparer.Ordinal))
                        libUse.Items.Add(VPFIteratorGuide_CoverageUse.Read(cov, Path.GetFileName(db), Path.GetFileName(lib)));
                    dbUse.Items.Add(libUse);
                }
                guide.Items.Add(dbUse);
            }
            IteratorGuide = guide;
            CatalogueObserver.Notify(Observers);
        }

        /// <summary>
        /// Starts the chart management program found in the folder. That program is the maker's own
        /// and is not rebuilt here: where the folder holds none, this says so on standard error.
        /// </summary>
        public void RunInstallApplication(string pathToApplication)
        {
            string folder = Paths.Resolve(pathToApplication);
            string program = Directory.Exists(folder) ? Directory.GetFiles(folder, "*.exe").FirstOrDefault() : null;
            if (program == null) Console.Error.WriteLine("The chart management program of " + pathToApplication + " is not here");
            else Process.Start(program);
        }
    }

    public class VPFCatalogueObserver : CatalogueObserver
    {
        public void Register(VPFManager m) => RegisterWith(m.Observers);
    }

    public class VPFFeatureSet
    {
        readonly HashSet<VPFFeatureType> types = new HashSet<VPFFeatureType> { VPFFeatureType.FT_Node, VPFFeatureType.FT_Text, VPFFeatureType.FT_Edge, VPFFeatureType.FT_Face };
        public void Add(VPFFeatureType t) => types.Add(t);
        public void Remove(VPFFeatureType t) => types.Remove(t);
        public bool Contains(VPFFeatureType t) => types.Contains(t);
    }

    public class VPFDisplaySettings
    {
        public VPFFeatureSet FeatureSet { get; } = new VPFFeatureSet();
        public bool ShallowPattern { get; set; }
        public bool SimplifiedSymbols { get; set; }
        public bool TwoColourShadingForDepthZones { get; set; }
        public double CompilationScaleZoomFactor { get; set; } = 2;
    }

    /// <summary>The VPF queries of S57Draw, at a pixel of its view.</summary>
    static class VpfQueries
    {
        const double Radius = 8;

        static bool Near(GeoPix pix, List<double[]> points, VPFFeatureType type, double x, double y)
        {
            if (type == VPFFeatureType.FT_Face)
            {
                var g = pix.FromPixel(x, y);
                return S57Draw.Contains(points, g.Lat, g.Lon);
            }
            var pixels = points.Select(p => { pix.ToPixel(p[0], p[1], out double px, out double py); return new[] { px, py }; }).ToList();
            return pixels.Any(p => Math.Sqrt((p[0] - x) * (p[0] - x) + (p[1] - y) * (p[1] - y)) <= Radius)
                || (type == VPFFeatureType.FT_Edge && pixels.Zip(pixels.Skip(1), (a, b) => Segment.Distance(x, y, a, b)).Any(d => d <= Radius));
        }

        /// <summary>The features of the used coverages, of the shown feature types, at the pixel, as XML with \n line ends.</summary>
        public static string Features(VPFManager manager, VPFDisplaySettings settings, GeoPix pix, PixelPoint p)
        {
            var xml = new StringBuilder("<Features>\n");
            foreach (var c in manager?.IteratorGuide.Coverages.Where(c => c.Use) ?? Enumerable.Empty<VPFIteratorGuide_CoverageUse>())
                foreach (var f in c.Features.Where(f => settings.FeatureSet.Contains(f.Item1) && Near(pix, f.Item3, f.Item1, p.X, p.Y)))
                {
                    xml.Append("  <Feature database=\"" + c.Database + "\" library=\"" + c.Library + "\" coverage=\"" + c.Name + "\" type=\"" + f.Item1 + "\" class=\"" + f.Item2 + "\">\n");
                    foreach (var a in f.Item4.Split(new[] { '|' }, StringSplitOptions.RemoveEmptyEntries).Select(a => a.Split('=')))
                        xml.Append("    <Attribute name=\"" + a[0].Trim() + "\">" + System.Security.SecurityElement.Escape(a[1].Trim()) + "</Attribute>\n");
                    xml.Append("  </Feature>\n");
                }
            return xml.Append("</Features>\n").ToString();
        }

        /// <summary>The coverages that have a feature at the pixel, with their use.</summary>
        public static string Coverages(VPFManager manager, GeoPix pix, PixelPoint p)
        {
            var xml = new StringBuilder("<Coverages>\n");
            foreach (var c in manager?.IteratorGuide.Coverages ?? Enumerable.Empty<VPFIteratorGuide_CoverageUse>())
                if (c.Features.Any(f => Near(pix, f.Item3, f.Item1, p.X, p.Y)))
                    xml.Append("  <Coverage database=\"" + c.Database + "\" library=\"" + c.Library + "\" name=\"" + c.Name + "\" use=\"" + (c.Use ? "true" : "false") + "\">" + System.Security.SecurityElement.Escape(c.Description) + "</Coverage>\n");
            return xml.Append("</Coverages>\n").ToString();
        }
    }
}
