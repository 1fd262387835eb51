// Stand-in for the chart library's raster objects: RasManager (a RENC folder), the information of
// its charts, RasDraw (the view of one chart at a magnification) and RasCatalogueObserver.
// The real RENC format is the maker's; the stand-in reads its own plain form: a RENC folder holds
// one file NUMBER.chart a chart, of KEY value lines (see stubs/data/renc_demo/2.chart):
//   NUMBER, INTERNATIONAL_NUMBER, DESCRIPTION, COUNTRY, PRODUCER1, PRODUCER2, FORMAT (short|long),
//   EDITION_DATE, ISSUE_DATE, LATEST_CORRECTION (yyyy-mm-dd), NOTICES (year/number, ...),
//   INSTALLATION_CD, MISSING_REINSTALLATION_CD, MISSING_UPDATE_CD (description|yyyy-mm-dd),
//   COMPLETE, WITHDRAWN, LICENCE (yes|no), PANELS (count), SIZE (width height in pixels at 100 %),
//   EXTENT (latS latN lonW lonE).
// Raster chart data is chart data: it is drawn only with an active dongle, which this stand-in
// never has, so RasDraw draws the blank sheet of the chart's size.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;

namespace EncXCOM
{
    public class RasterChart
    {
        public readonly Dictionary<string, string> Values = new Dictionary<string, string>();
        public string FileName;

        public string Get(string key) => Values.TryGetValue(key, out string v) ? v : "";
        public DateTime Date(string key) => DateTime.TryParse(Get(key), CultureInfo.InvariantCulture, DateTimeStyles.None, out DateTime d) ? d : DateTime.MinValue;
        public int[] Size => Get("SIZE").Split(' ').Select(s => int.Parse(s, CultureInfo.InvariantCulture)).ToArray();
        public double[] Extent => Get("EXTENT").Split(' ').Select(s => double.Parse(s, CultureInfo.InvariantCulture)).ToArray();

        public static RasterChart Read(string path)
        {
            var chart = new RasterChart { FileName = path };
            foreach (var raw in File.ReadAllLines(path))
            {
                string line = raw.Trim();
                if (line.Length == 0 || line.StartsWith("#")) continue;
                int sp = line.IndexOf(' ');
                chart.Values[sp < 0 ? line : line.Substring(0, sp)] = sp < 0 ? "" : line.Substring(sp + 1).Trim();
            }
            return chart;
        }
    }

    public class RasManager
    {
        public List<RasterChart> ChartList { get; private set; } = new List<RasterChart>();
        internal readonly List<CatalogueObserver> Observers = new List<CatalogueObserver>();

        public void OpenRasFolder(Library library, string path)
        {
            string folder = Paths.Resolve(path);
            if (!Directory.Exists(folder)) throw new DirectoryNotFoundException("RENC folder not found: " + path);
            ChartList = Directory.GetFiles(folder, "*.chart").Select(RasterChart.Read).OrderBy(c => c.Get("NUMBER"), StringComparer.Ordinal).ToList();
            CatalogueObserver.Notify(Observers);
        }

        /// <summary>The chart numbers, as strings.</summary>
        public Collection Charts
        {
            get
            {
                var charts = new Collection();
                charts.Items.AddRange(ChartList.Select(c => c.Get("NUMBER")).ToArray());
                return charts;
            }
        }

        public RasterChart Find(string number) => ChartList.FirstOrDefault(c => c.Get("NUMBER") == number)
            ?? throw new COMException("Chart " + number + " is not in the RENC");

        public RasChartInfo ChartInfo(string number) => new RasChartInfo(Find(number));
    }

    public class RasCD
    {
        public string Description { get; set; } = "";
        public DateTime IssueDate { get; set; } = DateTime.MinValue;
    }

    public class RasNoticeToMarinersNumber
    {
        public int Year { get; set; }
        public int Number { get; set; }
        public override string ToString() => Year + "/" + Number;
    }

    public class RasChartInfo
    {
        readonly RasterChart chart;
        public RasChartInfo(RasterChart chart) { this.chart = chart; }

        RasCD CD(string key)
        {
            var parts = chart.Get(key).Split('|');
            return new RasCD { Description = parts[0], IssueDate = parts.Length > 1 && DateTime.TryParse(parts[1], CultureInfo.InvariantCulture, DateTimeStyles.None, out DateTime d) ? d : DateTime.MinValue };
        }

        List<RasNoticeToMarinersNumber> Notices => chart.Get("NOTICES").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries)
            .Select(n => n.Trim().Split('/')).Select(n => new RasNoticeToMarinersNumber { Year = int.Parse(n[0], CultureInfo.InvariantCulture), Number = int.Parse(n[1], CultureInfo.InvariantCulture) }).ToList();

        public string Number => chart.Get("NUMBER");
        public string CountryOfOrigin => chart.Get("COUNTRY");
        public string Description => chart.Get("DESCRIPTION");
        public DateTime EditionDate => chart.Date("EDITION_DATE");
        public RasCD InstallationCD => CD("INSTALLATION_CD");
        public string InternationalNumber => chart.Get("INTERNATIONAL_NUMBER");
        public bool IsComplete => chart.Get("COMPLETE") == "yes";
        public bool IsWithdrawn => chart.Get("WITHDRAWN") == "yes";
        public DateTime LastChanged => File.GetLastWriteTime(chart.FileName);
        public DateTime LatestCorrectionDate => chart.Date("LATEST_CORRECTION");
        public RasNoticeToMarinersNumber LatestNoticeToMarinersNumber => Notices.LastOrDefault() ?? new RasNoticeToMarinersNumber();
        public RasCD MissingReInstallationCD => CD("MISSING_REINSTALLATION_CD");
        public RasCD MissingUpdateCD => CD("MISSING_UPDATE_CD");
        public string NativeFormatShortDescription => chart.Get("FORMAT").Split('|')[0];
        public string NativeFormatLongDescription => chart.Get("FORMAT").Split('|').Last();
        public Collection NoticesToMariners { get { var c = new Collection(); c.Items.AddRange(Notices); return c; } }
        public Collection PanelIdentifiers { get { var c = new Collection(); for (int i = 1; i <= int.Parse("0" + chart.Get("PANELS"), CultureInfo.InvariantCulture); i++) c.Items.Add(i); return c; } }
        public string Producer1 => chart.Get("PRODUCER1");
        public string Producer2 => chart.Get("PRODUCER2");
        public DateTime RasterChartIssueDate => chart.Date("ISSUE_DATE");
        public bool RequiresLicence => chart.Get("LICENCE") == "yes";
    }

    public class RasCatalogueObserver : CatalogueObserver
    {
        public void Register(RasManager m) => RegisterWith(m.Observers);
    }

    public class RasChartPanelIdentifier
    {
        public string ChartIdentifier { get; private set; } = "";
        public void Construct(string chartIdentifier, object panel) => ChartIdentifier = chartIdentifier;
    }

    public class GeoPixCollection : Collection
    {
    }

    /// <summary>The view of one chart: its magnified size and the view rectangle in its pixels.</summary>
    public class RasDraw
    {
        public const uint MinMagnify = 25, MaxMagnify = 4000;
        RasterChart chart;
        uint magnify = 100;
        PixelRect rect = new PixelRect();

        /// <summary>Opens the chart of that number ("" leaves the view blank), keeping the view's place within the chart's size.</summary>
        public void OpenChart(RasManager manager, string number)
        {
            chart = number == "" ? null : manager.Find(number);
            var size = ChartSize;
            rect.Left = Math.Max(0, Math.Min(rect.Left, size.Width));
            rect.Top = Math.Max(0, Math.Min(rect.Top, size.Height));
        }

        public void OpenAtPositionOnPanel(RasManager manager, RasChartPanelIdentifier panel, GeoPoint position)
        {
            OpenChart(manager, panel.ChartIdentifier);
            var p = ChartGeoPix().Point(position);
            rect.Left = Math.Max(0, (int)p.X - rect.Width / 2);
            rect.Top = Math.Max(0, (int)p.Y - rect.Height / 2);
        }

        public PixelSize ChartSize => chart == null ? new PixelSize() : new PixelSize { Width = (int)(chart.Size[0] * (long)magnify / 100), Height = (int)(chart.Size[1] * (long)magnify / 100) };

        public uint Magnify
        {
            get => magnify;
            set => magnify = Math.Max(MinMagnify, Math.Min(MaxMagnify, value));
        }

        public PixelRect GetRect() => new PixelRect { Left = rect.Left, Top = rect.Top, Width = rect.Width, Height = rect.Height };
        public void SetRect(PixelRect r) => rect = new PixelRect { Left = r.Left, Top = r.Top, Width = r.Width, Height = r.Height };

        /// <summary>The chart's geographic frame in its magnified pixels (Mercator between its corners).</summary>
        GeoPix ChartGeoPix()
        {
            var e = chart.Extent;
            var size = ChartSize;
            var pix = new GeoPix { CentreLat = (e[0] + e[1]) / 2, CentreLon = (e[2] + e[3]) / 2, Width = size.Width, Height = size.Height };
            double metresEW = GeoLine.Distance(new GeoPoint(pix.CentreLat, e[2]), new GeoPoint(pix.CentreLat, e[3]));
            pix.MetresPerPixel = metresEW / Math.Max(1, size.Width);
            return pix;
        }

        public GeoPixCollection VisibleGeoPix
        {
            get
            {
                var all = new GeoPixCollection();
                if (chart != null) all.Items.Add(ChartGeoPix());
                return all;
            }
        }

        public void Draw(int hdc)
        {
            using (var g = S57Draw.GraphicsFromHdc(hdc))
            {
                var size = ChartSize;
                g.FillRectangle(Brushes.White, -rect.Left, -rect.Top, size.Width, size.Height);
                g.DrawRectangle(Pens.Black, -rect.Left, -rect.Top, size.Width - 1, size.Height - 1);
            }
        }
    }
}
