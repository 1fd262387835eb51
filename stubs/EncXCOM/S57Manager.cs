// Stand-in for the chart library's S57Manager: the SENC (the installed S-57 cells) opened from a
// folder in the stand-in's own cell form (ChartData.cs), with the world shoreline, and the
// S57CatalogueObserver that hears of changes to the SENC folder. The user permit is computed
// from the dongle, so it fails without an active one.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using ENCX;

namespace EncXCOM
{
    public class S57Manager
    {
        public Library Library { get; private set; }
        public string SencFolder { get; private set; }
        public List<Cell> CellList { get; private set; } = new List<Cell>();
        /// <summary>The library's own shoreline unless a WVS file is opened with the SENC.</summary>
        public List<ShorelineElement> Shoreline { get; private set; }
        internal readonly List<CatalogueObserver> Observers = new List<CatalogueObserver>();
        FileSystemWatcher watcher;
        System.Threading.Timer reload;

        public void OpenSenc(Library library, string sencFolder) => OpenSencAndWVS(library, sencFolder, "");

        public void OpenSenc2(Library library, S57ManagerInitialisationData data) => OpenSenc(library, data.SencPath);

        /// <summary>The products and usages of the installed cells.</summary>
        public S57ProductAndUsages InstalledProducts
        {
            get
            {
                var all = new S57ProductAndUsages();
                foreach (var pu in CellList.Select(c => new { P = S57CellIdentifier.ProductOf(c), U = (byte)c.GetInt("USAGE") }).Distinct())
                    all.Add(new S57ProductAndUsage { Product = pu.P, IntendedUsage = pu.U });
                return all;
            }
        }

        /// <summary>The cells of the given products and usages whose extent meets the rectangle.</summary>
        public S57CellIdentifiers Cells(S57ProductAndUsages productAndUsages, GeoRect rect)
        {
            var wanted = productAndUsages.Items.Cast<S57ProductAndUsage>().ToList();
            var ids = new S57CellIdentifiers();
            foreach (var c in CellList)
            {
                var e = c.Extent;
                bool usage = wanted.Any(w => w.Product == S57CellIdentifier.ProductOf(c) && w.IntendedUsage == c.GetInt("USAGE"));
                if (usage && e[0] <= rect.LatN && e[1] >= rect.LatS && e[2] <= rect.LonE && e[3] >= rect.LonW)
                    ids.Items.Add(S57CellIdentifier.Of(c));
            }
            return ids;
        }

        Cell Find(S57CellIdentifier id) => CellList.FirstOrDefault(c => c.Name == id.CellName && S57CellIdentifier.ProductOf(c) == id.Product)
            ?? throw new COMException("Cell not in the SENC: " + id.CellName);

        Feature Find(S57FeatureIdentifier id) => Find(id.CellIdentifier).Features.FirstOrDefault(id.Is)
            ?? throw new COMException("Feature not in the SENC: " + id);

        public S57CellInfo CellInfo(S57CellIdentifier id) => new S57CellInfo(Find(id));
        public S57FeatureInfo FeatureInfo(S57FeatureIdentifier id) => new S57FeatureInfo(Find(id));
        public S57FeatureGeometry Geometry(S57FeatureIdentifier id) => Find(id).Geometry;

        public void OpenSencAndWVS(Library library, string sencFolder, string wvsFileOrFolder)
        {
            string folder = Paths.Resolve(sencFolder);
            if (!string.IsNullOrEmpty(folder) && !Directory.Exists(folder))
                throw new DirectoryNotFoundException("SENC folder not found: " + sencFolder);
            string wvs = string.IsNullOrEmpty(wvsFileOrFolder) ? Path.Combine(Paths.DataRoot, "wvs_demo", "wvsdemo.cvcf") : Paths.Resolve(wvsFileOrFolder);
            if (Directory.Exists(wvs)) wvs = Path.Combine(wvs, "wvsdemo.cvcf");
            if (!File.Exists(wvs)) throw new FileNotFoundException("WVS file not found: " + wvsFileOrFolder);
            Library = library;
            SencFolder = folder;
            Shoreline = ShorelineElement.Read(wvs);
            CellList = Cell.ReadSenc(folder);
            Notify();
            watcher?.Dispose();
            watcher = null;
            if (!string.IsNullOrEmpty(folder))
            {
                // One change raises several events (a copy: Created, then Changed): reload once they stop.
                reload = reload ?? new System.Threading.Timer(_ => Reload());
                FileSystemEventHandler later = (s, e) => reload.Change(200, System.Threading.Timeout.Infinite);
                watcher = new FileSystemWatcher(folder, "*.000");
                watcher.Created += later;
                watcher.Changed += later;
                watcher.Deleted += later;
                watcher.Renamed += (s, e) => later(s, e);
                watcher.EnableRaisingEvents = true;
            }
        }

        /// <summary>Reads the SENC folder again and tells the catalogue observers.</summary>
        public void Reload()
        {
            try { CellList = Cell.ReadSenc(SencFolder); }
            catch (Exception e) when (e is IOException || e is FormatException) { return; } // a file still being written: its own event follows
            Notify();
        }

        void Notify() => CatalogueObserver.Notify(Observers);

        public string UserPermit()
        {
            if (Library == null || Library.Dongle.State != DongleState.DS_Active)
                throw new COMException("The user permit needs an active dongle");
            throw new NotSupportedException("No dongle can be active here");
        }
    }

    /// <summary>
    /// An observer of a catalogue (S-57, raster or VPF): registered with its manager, it raises
    /// OnChanged when the manager's catalogue changes.
    /// </summary>
    public abstract class CatalogueObserver
    {
        public readonly Event OnChanged = new Event();
        List<CatalogueObserver> registeredWith;

        protected void RegisterWith(List<CatalogueObserver> observers)
        {
            Unregister();
            registeredWith = observers;
            lock (observers) observers.Add(this);
        }

        public void Unregister()
        {
            if (registeredWith != null) lock (registeredWith) registeredWith.Remove(this);
            registeredWith = null;
        }

        public void add_OnChanged(Delegate handler) => OnChanged.Add(handler);
        public void remove_OnChanged(Delegate handler) => OnChanged.Remove(handler);

        public static void Notify(List<CatalogueObserver> observers)
        {
            lock (observers)
                foreach (var o in observers) o.OnChanged.Raise();
        }
    }

    public class S57CatalogueObserver : CatalogueObserver
    {
        public void Register(S57Manager m) => RegisterWith(m.Observers);
    }
}
