// Stand-in for the chart library's S57Manager: the SENC (the installed S-57 cells) opened from a
// folder in the stand-in's own cell form (ChartData.cs), with the world shoreline, and the
// S57CatalogueObserver that hears of changes to the SENC folder. The user permit is computed
// from the dongle, so it fails without an active one.
using System;
using System.Collections.Generic;
using System.IO;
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
        internal readonly List<S57CatalogueObserver> Observers = new List<S57CatalogueObserver>();
        FileSystemWatcher watcher;

        public void OpenSenc(Library library, string sencFolder) => OpenSencAndWVS(library, sencFolder, "");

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
            watcher?.Dispose();
            watcher = null;
            if (!string.IsNullOrEmpty(folder))
            {
                watcher = new FileSystemWatcher(folder, "*.000");
                watcher.Created += (s, e) => Reload();
                watcher.Changed += (s, e) => Reload();
                watcher.Deleted += (s, e) => Reload();
                watcher.Renamed += (s, e) => Reload();
                watcher.EnableRaisingEvents = true;
            }
        }

        /// <summary>Reads the SENC folder again and tells the catalogue observers.</summary>
        public void Reload()
        {
            try { CellList = Cell.ReadSenc(SencFolder); }
            catch (IOException) { return; } // a file still being written; its own event follows
            lock (Observers)
                foreach (var o in Observers) o.OnChanged.Raise();
        }

        public string UserPermit()
        {
            if (Library == null || Library.Dongle.State != DongleState.DS_Active)
                throw new COMException("The user permit needs an active dongle");
            throw new NotSupportedException("No dongle can be active here");
        }
    }

    public class S57CatalogueObserver
    {
        public readonly Event OnChanged = new Event();
        S57Manager manager;

        public void Register(S57Manager m)
        {
            Unregister();
            manager = m;
            lock (m.Observers) m.Observers.Add(this);
        }

        public void Unregister()
        {
            if (manager != null) lock (manager.Observers) manager.Observers.Remove(this);
            manager = null;
        }

        public void add_OnChanged(Delegate handler) => OnChanged.Add(handler);
        public void remove_OnChanged(Delegate handler) => OnChanged.Remove(handler);
    }
}
