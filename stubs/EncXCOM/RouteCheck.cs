// Stand-in for the chart library's RouteCheck: checks a route against the SENC's features on a
// worker thread and answers with the route check XML through OnCheckComplete (or OnCheckFailed),
// raised on the thread that subscribed. Along each leg, sampled about every 50 m on the great
// circle or rhumb line asked for, it reports the runs inside depth areas shallower than the
// safety contour, outside every cell, and inside the area classes of AreaClasses; and the point
// hazards (wrecks, obstructions, rocks, soundings) shallower than the safety contour within the
// safety distance of the leg, at their closest point.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Threading;
using System.Xml.Linq;
using ENCX;

namespace EncXCOM
{
    public class RouteCheck
    {
        public static readonly Dictionary<string, string> AreaClasses = new Dictionary<string, string>
        {
            ["TSSLPT"] = "TrafficSeparationZone", ["ISTZNE"] = "InshoreTrafficZone", ["RESARE"] = "RestrictedArea",
            ["CTNARE"] = "CautionArea", ["OFSPLF"] = "OffshoreProductionArea", ["PRDARE"] = "OffshoreProductionArea",
            ["MIPARE"] = "MilitaryPracticeArea", ["SPLARE"] = "SeaPlaneLandingArea", ["SUBTLN"] = "SubmarineTransitLane",
            ["ACHARE"] = "AnchorageArea", ["MARCUL"] = "MarineFarm",
        };
        static readonly string[] Hazards = { "WRECKS", "OBSTRN", "UWTROC" };

        public readonly Event OnCheckComplete = new Event();
        public readonly Event OnCheckFailed = new Event();
        CancellationTokenSource running;

        public void add_OnCheckComplete(Delegate handler) => OnCheckComplete.Add(handler);
        public void remove_OnCheckComplete(Delegate handler) => OnCheckComplete.Remove(handler);
        public void add_OnCheckFailed(Delegate handler) => OnCheckFailed.Add(handler);
        public void remove_OnCheckFailed(Delegate handler) => OnCheckFailed.Remove(handler);

        /// <summary>Stops the running check: no result of it arrives.</summary>
        public void CancelCheck()
        {
            lock (this) running?.Cancel();
        }

        public void BeginCheck(GeoPoints points, GeoLineType lineType, double safetyContour, double safetyDistance, S57Manager manager)
        {
            var route = points.Items.Cast<GeoPoint>().Select(p => new GeoPoint(p.Lat, p.Lon)).ToList();
            CancellationToken token;
            lock (this)
            {
                running?.Cancel();
                running = new CancellationTokenSource();
                token = running.Token;
            }
            new Thread(() =>
            {
                string xml = null, error = null;
                try
                {
                    if (manager == null || manager.SencFolder == null) error = "No SENC is open";
                    else if (route.Count < 2) error = "A route needs at least two points";
                    else xml = Check(route, lineType, safetyContour, safetyDistance, manager.CellList, token);
                }
                catch (OperationCanceledException) { return; }
                catch (Exception e) { error = e.Message; }
                lock (this)
                {
                    if (token.IsCancellationRequested) return;
                    if (error != null) OnCheckFailed.Raise(error);
                    else OnCheckComplete.Raise(xml);
                }
            }) { IsBackground = true }.Start();
        }

        static string Text(double lat, double lon) => lat.ToString("R", CultureInfo.InvariantCulture) + " " + lon.ToString("R", CultureInfo.InvariantCulture);

        static XElement FeatureXml(Feature f, double? depth) =>
            new XElement("Feature", new XElement("ID", S57FeatureIdentifier.Of(f).ToString()), depth.HasValue ? new XElement("Depth", depth.Value.ToString(CultureInfo.InvariantCulture)) : null);

        public static string Check(List<GeoPoint> route, GeoLineType lineType, double safetyContour, double safetyDistance, List<Cell> cells, CancellationToken token)
        {
            var legs = new XElement("RouteLegs");
            var features = cells.OrderByDescending(c => c.GetInt("USAGE")).SelectMany(c => c.Features).ToList();
            for (int leg = 1; leg < route.Count; leg++)
            {
                var line = new GeoLine { LineType = lineType, Point1 = route[leg - 1], Point2 = route[leg] };
                var samples = line.Densify(50).ToList();
                // What holds each sample: the area type and the feature, or null feature for no data.
                var areas = new List<XElement>();
                var states = new Dictionary<string, List<Tuple<int, Feature>>>();
                for (int i = 0; i < samples.Count; i++)
                {
                    token.ThrowIfCancellationRequested();
                    var s = samples[i];
                    var depthArea = S57Draw.DepthAreaAt(cells, s.Lat, s.Lon);
                    if (!cells.Any(c => c.Extent[0] <= s.Lat && s.Lat <= c.Extent[1] && c.Extent[2] <= s.Lon && s.Lon <= c.Extent[3]))
                        Mark(states, "NoData", i, null);
                    else if (depthArea != null && S57Draw.LeastDepth(depthArea) < safetyContour)
                        Mark(states, "InsideSafetyContour", i, depthArea);
                    foreach (var f in features.Where(f => f.Geometry == S57FeatureGeometry.FG_Area && AreaClasses.ContainsKey(f.ObjectClass) && S57Draw.Contains(f.Points, s.Lat, s.Lon)))
                        Mark(states, AreaClasses[f.ObjectClass], i, f);
                }
                foreach (var state in states)
                {
                    var runs = new XElement("Runs");
                    // consecutive samples of one feature make a run
                    foreach (var run in state.Value.GroupBy(x => x.Item2).SelectMany(g => Consecutive(g.Select(x => x.Item1).ToList()).Select(r => Tuple.Create(r, g.Key))))
                        runs.Add(new XElement("Run",
                            new XElement("Start", Text(samples[run.Item1[0]].Lat, samples[run.Item1[0]].Lon)),
                            new XElement("End", Text(samples[run.Item1[1]].Lat, samples[run.Item1[1]].Lon)),
                            run.Item2 == null ? null : new XElement("Features", FeatureXml(run.Item2, null))));
                    areas.Add(new XElement("Area", new XElement("AreaType", state.Key), runs));
                }
                var hazardRuns = new XElement("Runs");
                foreach (var f in features.Where(f => Hazards.Contains(f.ObjectClass) || f.ObjectClass == "SOUNDG"))
                    foreach (var p in f.Points)
                    {
                        double depth = f.ObjectClass == "SOUNDG" ? p[2] : double.Parse(f.Attribute("VALSOU") ?? "0", CultureInfo.InvariantCulture);
                        if (depth >= safetyContour) continue;
                        var hazard = new GeoPoint(p[0], p[1]);
                        // The nearest point of the leg: on each piece between neighbouring samples, in metres about the hazard.
                        double metres = Math.PI / 180 * GeoLine.EarthRadius, cos = Math.Cos(p[0] * Math.PI / 180);
                        Func<GeoPoint, double[]> local = s => new[] { (s.Lon - p[1]) * cos * metres, (s.Lat - p[0]) * metres };
                        var closest = samples.Zip(samples.Skip(1), (a, b) => { double t = Segment.Nearest(0, 0, local(a), local(b)); return new GeoPoint(a.Lat + t * (b.Lat - a.Lat), a.Lon + t * (b.Lon - a.Lon)); })
                            .OrderBy(s => GeoLine.Distance(s, hazard)).First();
                        if (GeoLine.Distance(closest, hazard) > safetyDistance) continue;
                        hazardRuns.Add(new XElement("Run",
                            new XElement("Start", Text(closest.Lat, closest.Lon)), new XElement("End", Text(closest.Lat, closest.Lon)),
                            new XElement("ClosestPoint", "1"), new XElement("PtFeature", Text(hazard.Lat, hazard.Lon)),
                            new XElement("Features", FeatureXml(f, f.ObjectClass == "SOUNDG" ? p[2] : (double?)null))));
                    }
                if (hazardRuns.HasElements) areas.Add(new XElement("Area", new XElement("AreaType", "NavigationalHazard"), hazardRuns));
                legs.Add(new XElement("RouteLeg", new XElement("Index", leg), areas.Count > 0 ? new XElement("Areas", areas) : null));
            }
            return new XDocument(new XElement("RouteCheck", legs)).ToString(SaveOptions.DisableFormatting);
        }

        static void Mark(Dictionary<string, List<Tuple<int, Feature>>> states, string areaType, int sample, Feature f)
        {
            if (!states.TryGetValue(areaType, out var list)) states[areaType] = list = new List<Tuple<int, Feature>>();
            list.Add(Tuple.Create(sample, f));
        }

        /// <summary>First and last index of each stretch of consecutive indexes.</summary>
        static IEnumerable<int[]> Consecutive(List<int> indexes)
        {
            for (int i = 0; i < indexes.Count;)
            {
                int j = i;
                while (j + 1 < indexes.Count && indexes[j + 1] == indexes[j] + 1) j++;
                yield return new[] { indexes[i], indexes[j] };
                i = j + 1;
            }
        }
    }
}
