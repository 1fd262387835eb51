// Stand-in's reader of chart data. The real SENC and WVS formats belong to the library's maker and
// are not written; the stand-in reads its own plain text forms:
//
// Cell file (one per cell; a SENC folder holds its installed cells as NAME.000, and loose cells
// and their updates are files NAME.000, NAME.001, ...). Header lines, then one line a feature:
//   CELL GB5HUMB1              PRODUCT PD_ENC        USAGE 5           SCALE 22000
//   AGENCY 540                 COUNTRY GB            EDITION 2         UPDATE 0
//   ISSUED 2020-03-01          VERTICAL_DATUM text   SOUNDING_DATUM text
//   EXTENT latS latN lonW lonE
//   FEATURE fidn fids CLASS POINT|LINE|AREA|SOUNDING lat lon[ depth], ... [| ATTR=value ...]
//   SLAVE fidn fids slave-fidn slave-fids   (a master feature and one of its slaves)
//   DELETE fidn fids                        (an update removes a feature)
// An update (UPDATE above 0) replaces or adds the features it names in its installed base cell.
//
// WVS file (world shoreline): one element a line, KIND lat lon, lat lon, ...  with KIND LAND,
// LAKE or ANTARCTICA (closed rings) or RIVER or BORDER (lines).
//
// Lines starting with # are comments. Numbers use the invariant culture.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using ENCX;

namespace EncXCOM
{
    public class Feature
    {
        public int Fidn, Fids;
        public string ObjectClass;
        public S57FeatureGeometry Geometry;
        /// <summary>lat, lon and, for soundings, depth.</summary>
        public List<double[]> Points = new List<double[]>();
        public List<KeyValuePair<string, string>> Attributes = new List<KeyValuePair<string, string>>();
        public List<Feature> Slaves = new List<Feature>();
        public Cell Cell;

        public string Attribute(string acronym) => Attributes.Where(a => a.Key == acronym).Select(a => a.Value).FirstOrDefault();
    }

    public class Cell
    {
        public readonly List<KeyValuePair<string, string>> Header = new List<KeyValuePair<string, string>>();
        public readonly List<Feature> Features = new List<Feature>();
        public readonly List<int[]> Deleted = new List<int[]>();
        readonly List<int[]> slaveLinks = new List<int[]>();
        public string FileName;

        public string Get(string key) => Header.Where(h => h.Key == key).Select(h => h.Value).FirstOrDefault() ?? "";
        public int GetInt(string key) => int.TryParse(Get(key), NumberStyles.Integer, CultureInfo.InvariantCulture, out int n) ? n : 0;
        public string Name => Get("CELL");
        public int Update => GetInt("UPDATE");
        public double[] Extent => Numbers(Get("EXTENT"));

        public void Set(string key, string value)
        {
            int i = Header.FindIndex(h => h.Key == key);
            if (i >= 0) Header[i] = new KeyValuePair<string, string>(key, value);
            else Header.Add(new KeyValuePair<string, string>(key, value));
        }

        static double[] Numbers(string text) => text.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries).Select(s => double.Parse(s, CultureInfo.InvariantCulture)).ToArray();

        /// <summary>Reads a cell file; throws FormatException where a line is not of the form.</summary>
        public static Cell Read(string path)
        {
            var cell = new Cell { FileName = path };
            int lineNo = 0;
            foreach (var raw in File.ReadAllLines(path))
            {
                lineNo++;
                string line = raw.Trim();
                if (line.Length == 0 || line.StartsWith("#")) continue;
                int sp = line.IndexOf(' ');
                string key = sp < 0 ? line : line.Substring(0, sp), rest = sp < 0 ? "" : line.Substring(sp + 1).Trim();
                try
                {
                    if (key == "FEATURE") cell.Features.Add(ParseFeature(rest, cell));
                    else if (key == "DELETE" || key == "SLAVE")
                    {
                        var ids = rest.Split(' ').Select(s => int.Parse(s, CultureInfo.InvariantCulture)).ToArray();
                        if (ids.Length != (key == "DELETE" ? 2 : 4)) throw new FormatException();
                        (key == "DELETE" ? cell.Deleted : cell.slaveLinks).Add(ids);
                    }
                    else if (key.All(c => char.IsUpper(c) || c == '_')) cell.Header.Add(new KeyValuePair<string, string>(key, rest));
                    else throw new FormatException();
                }
                catch (Exception e) when (e is FormatException || e is IndexOutOfRangeException || e is ArgumentException)
                {
                    throw new FormatException(string.Format("{0} line {1} is not a cell line: {2}", Path.GetFileName(path), lineNo, line));
                }
            }
            if (cell.Name.Length == 0) throw new FormatException(Path.GetFileName(path) + " has no CELL line");
            cell.LinkSlaves();
            return cell;
        }

        static Feature ParseFeature(string text, Cell cell)
        {
            var parts = text.Split('|');
            var head = parts[0].Trim().Split(new[] { ' ' }, 5, StringSplitOptions.RemoveEmptyEntries);
            var f = new Feature
            {
                Fidn = int.Parse(head[0], CultureInfo.InvariantCulture),
                Fids = int.Parse(head[1], CultureInfo.InvariantCulture),
                ObjectClass = head[2],
                Geometry = (S57FeatureGeometry)Enum.Parse(typeof(S57FeatureGeometry), "FG_" + head[3].Substring(0, 1) + head[3].Substring(1).ToLowerInvariant()),
                Cell = cell,
            };
            foreach (var p in head[4].Split(','))
                f.Points.Add(Numbers(p));
            foreach (var a in parts.Skip(1))
            {
                int eq = a.IndexOf('=');
                f.Attributes.Add(new KeyValuePair<string, string>(a.Substring(0, eq).Trim(), a.Substring(eq + 1).Trim()));
            }
            return f;
        }

        void LinkSlaves()
        {
            foreach (var f in Features) f.Slaves.Clear();
            foreach (var l in slaveLinks)
            {
                var master = Features.FirstOrDefault(f => f.Fidn == l[0] && f.Fids == l[1]);
                var slave = Features.FirstOrDefault(f => f.Fidn == l[2] && f.Fids == l[3]);
                if (master != null && slave != null) master.Slaves.Add(slave);
            }
        }

        /// <summary>Applies an update of this cell: its features replace or join these, its deletions go.</summary>
        public void Apply(Cell update)
        {
            foreach (var f in update.Features.Concat(update.Deleted.Select(d => new Feature { Fidn = d[0], Fids = d[1] })))
                Features.RemoveAll(old => old.Fidn == f.Fidn && old.Fids == f.Fids);
            foreach (var f in update.Features) { f.Cell = this; Features.Add(f); }
            slaveLinks.AddRange(update.slaveLinks);
            LinkSlaves();
            Set("UPDATE", update.Update.ToString(CultureInfo.InvariantCulture));
            if (update.Get("ISSUED").Length > 0) Set("ISSUED", update.Get("ISSUED"));
        }

        public void Write(string path)
        {
            var c = CultureInfo.InvariantCulture;
            var lines = Header.Select(h => h.Key + " " + h.Value).ToList();
            foreach (var f in Features)
                lines.Add(string.Format(c, "FEATURE {0} {1} {2} {3} {4}{5}", f.Fidn, f.Fids, f.ObjectClass, f.Geometry.ToString().Substring(3).ToUpperInvariant(),
                    string.Join(", ", f.Points.Select(p => string.Join(" ", p.Select(x => x.ToString("R", c))))),
                    string.Concat(f.Attributes.Select(a => " | " + a.Key + "=" + a.Value))));
            foreach (var f in Features)
                foreach (var s in f.Slaves)
                    lines.Add(string.Format(c, "SLAVE {0} {1} {2} {3}", f.Fidn, f.Fids, s.Fidn, s.Fids));
            File.WriteAllLines(path, lines);
        }

        /// <summary>The installed cells of a SENC folder.</summary>
        public static List<Cell> ReadSenc(string folder)
        {
            if (string.IsNullOrEmpty(folder) || !Directory.Exists(folder)) return new List<Cell>();
            return Directory.GetFiles(folder, "*.000").OrderBy(f => f, StringComparer.Ordinal).Select(Read).ToList();
        }
    }

    public class ShorelineElement
    {
        public string Kind;
        public List<double[]> Points = new List<double[]>();

        public static List<ShorelineElement> Read(string path)
        {
            var elements = new List<ShorelineElement>();
            foreach (var raw in File.ReadAllLines(path))
            {
                string line = raw.Trim();
                if (line.Length == 0 || line.StartsWith("#")) continue;
                int sp = line.IndexOf(' ');
                var e = new ShorelineElement { Kind = line.Substring(0, sp) };
                foreach (var p in line.Substring(sp + 1).Split(','))
                    e.Points.Add(p.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries).Select(s => double.Parse(s, CultureInfo.InvariantCulture)).ToArray());
                elements.Add(e);
            }
            return elements;
        }
    }

    public static class Paths
    {
        /// <summary>The stand-in's demo data: stubs/data beside the bin/ folder it is built into.</summary>
        public static string DataRoot => Path.GetFullPath(Path.Combine(Path.GetDirectoryName(typeof(Paths).Assembly.Location), "..", "stubs", "data"));

        /// <summary>
        /// A path as the program hands it: a Windows path under the install folder
        /// (C:\Program Files (x86)\FOLDER\Senc_Demo, any case) is mapped to the demo data; a relative
        /// path that does not exist here is taken from the checkout's root.
        /// </summary>
        public static string Resolve(string path)
        {
            if (string.IsNullOrEmpty(path)) return path;
            var parts = path.Split('\\', '/').Where(p => p.Length > 0).ToArray();
            if (parts.Length > 3 && parts[0].Length == 2 && parts[0][1] == ':')
                return parts.Skip(3).Aggregate(DataRoot, (dir, name) =>
                    Directory.Exists(dir) ? Directory.GetFileSystemEntries(dir).FirstOrDefault(e => string.Equals(Path.GetFileName(e), name, StringComparison.OrdinalIgnoreCase)) ?? Path.Combine(dir, name) : Path.Combine(dir, name));
            if (Path.IsPathRooted(path) || File.Exists(path) || Directory.Exists(path)) return path;
            string fromRoot = Path.Combine(DataRoot, "..", "..", path);
            return File.Exists(fromRoot) || Directory.Exists(fromRoot) ? Path.GetFullPath(fromRoot) : path;
        }
    }
}
