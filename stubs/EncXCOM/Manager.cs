// Stand-in for the chart-installation companion's Manager: installs cell files in the stand-in's
// own cell form (ChartData.cs) into the SENC folder named by the running program's SencPath
// setting, in the background, telling of its work through OnMessage, OnProgress and OnFinished.
// A base cell is copied in; an update is applied to its installed base cell.
using System;
using System.Configuration;
using System.IO;
using System.Threading;

namespace EncXCOM
{
    public class Manager
    {
        public readonly Event OnMessage = new Event();
        public readonly Event OnProgress = new Event();
        public readonly Event OnFinished = new Event();
        volatile bool busy;

        public bool Busy => busy;

        public static string SencFolder => Paths.Resolve(ConfigurationManager.AppSettings["SencPath"] ?? "senc_installed");

        public void add_OnMessage(Delegate handler) => OnMessage.Add(handler);
        public void remove_OnMessage(Delegate handler) => OnMessage.Remove(handler);
        public void add_OnProgress(Delegate handler) => OnProgress.Add(handler);
        public void remove_OnProgress(Delegate handler) => OnProgress.Remove(handler);
        public void add_OnFinished(Delegate handler) => OnFinished.Add(handler);
        public void remove_OnFinished(Delegate handler) => OnFinished.Remove(handler);

        public void InstallCellFile(string cellFilePath, bool commercial)
        {
            busy = true;
            new Thread(() =>
            {
                try { Install(cellFilePath); }
                catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is FormatException) { OnMessage.Raise(Path.GetFileName(cellFilePath) + " could not be installed: " + e.Message); }
                finally
                {
                    OnFinished.Raise();
                    busy = false;
                }
            }) { IsBackground = true }.Start();
        }

        void Install(string path)
        {
            string file = Path.GetFileName(path);
            OnProgress.Raise(0, 0, "Reading " + file);
            Cell cell;
            try { cell = Cell.Read(path); }
            catch (FormatException e)
            {
                OnMessage.Raise(file + " is not a cell file: " + e.Message);
                return;
            }
            string folder = SencFolder;
            Directory.CreateDirectory(folder);
            string installed = Path.Combine(folder, cell.Name + ".000");
            OnProgress.Raise(50, 50, "Installing " + cell.Name);
            Cell result = cell;
            if (cell.Update == 0)
                cell.Write(installed);
            else
            {
                if (!File.Exists(installed))
                {
                    OnMessage.Raise(file + " is update " + cell.Update + " of " + cell.Name + ", whose base cell is not installed");
                    return;
                }
                var baseCell = Cell.Read(installed);
                if (cell.Update != baseCell.Update + 1)
                {
                    OnMessage.Raise(file + " is update " + cell.Update + " of " + cell.Name + ", which is at update " + baseCell.Update);
                    return;
                }
                baseCell.Apply(cell);
                baseCell.Write(installed);
                result = baseCell;
            }
            OnProgress.Raise(100, 100, "Installed " + cell.Name);
            OnMessage.Raise("Installed " + cell.Name + " edition " + result.Get("EDITION") + " update " + cell.Update);
        }
    }
}
