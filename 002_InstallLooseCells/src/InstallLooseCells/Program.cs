/*
 * Finds cell files under the folder given on the command line and installs them one at a time
 * through a Manager. It walks the folder tree and keeps each file whose extension is three
 * characters that parse to a number from 0 to 999. It then sorts the files by that number and
 * hands each to the Manager. It waits for the Manager to go idle before starting the next file.
 * Manager events print messages and show overall progress in the console title.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using ManageENC;
using System.Threading;

namespace InstallLooseCells
{
    class Program
    {
        /// <summary>
        /// Installs every cell file found under the folder given as the first argument, base cells
        /// (.000) before their updates (.001, .002, ...).
        /// </summary>
        static void Main(string[] args)
        {
            if (args.Length == 0)
            {
                Console.WriteLine("Usage: InstallLooseCells FOLDER");
                return;
            }
            DirectoryInfo root = new DirectoryInfo(args[0]);
            if (!root.Exists)
            {
                Console.WriteLine("Folder not found: " + root.FullName);
                return;
            }

            List<FileInfo> files = new List<FileInfo>();
            CollectCellFiles(files, root);

            Manager installer = new Manager();
            installer.OnMessage += OnMessage;
            installer.OnProgress += OnProgress;
            installer.OnFinished += OnFinished;
            // OrderBy is stable and sorts across all folders, so every .000 installs before any
            // .001; for example a.001, b.000, c.000 install as b.000, c.000, a.001.
            foreach (FileInfo cellFile in files.OrderBy(NumberFromExt))
                InstallCell(installer, cellFile);
        }

        private static void CollectCellFiles(List<FileInfo> files, DirectoryInfo dir)
        {
            foreach (FileInfo fi in dir.GetFiles("*.*"))
            {
                if (LooksLikeACellFile(fi))
                {
                    Console.Write("Found ");
                    Console.WriteLine(fi.Name);
                    files.Add(fi);
                }
            }

            // Recursion is depth-first, so a folder's own files are added before those of its
            // subfolders.
            foreach (DirectoryInfo subDir in dir.GetDirectories())
            {
                CollectCellFiles(files, subDir);
            }
        }

        /// <summary>
        /// Chart Cell files are of the form xxxxyyyy.000 to xxxxyyyy.999. More specifically,
        /// the extension has 3 digits/characters and the combined number is between 0 and 999
        /// inclusive
        /// </summary>
        /// <param name="candidate"></param>
        /// <returns></returns>
        private static bool LooksLikeACellFile(FileInfo candidate)
        {
            string ext = candidate.Extension.TrimStart('.');   // remove any leading dot
            if (ext.Length != 3) // i.e. doesn't have 3 characters
                return false;

            int result;
            // A value such as "-12" parses but fails the range check.
            if (Int32.TryParse(ext, out result))
            {
                // It's numeric
                if (result < 0 || result > 999)
                {
                    return false;
                }
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// This is called only on files that passed LooksLikeACellFile, so Parse sees a valid
        /// number.
        /// </summary>
        private static int NumberFromExt(FileInfo f)
        {
            string noDot = f.Extension.TrimStart('.');
            return Int32.Parse(noDot);
        }

        /// <summary>
        /// Polls Busy every 100 ms so installs never overlap and updates follow their base cell.
        /// </summary>
        private static void InstallCell(Manager installer, FileInfo cellFileInfo)
        {
            Console.WriteLine("Installing " + cellFileInfo.Name);
            installer.InstallCellFile(cellFileInfo.FullName, false); // false for no license
            while (installer.Busy) Thread.Sleep(100);
        }

        static void OnMessage(string sInfo)
        {
            Console.WriteLine(sInfo);
        }
        static void OnFinished()
        {
            Console.WriteLine("ManageENC finished action");
        }

        static void OnProgress(int nProgress, int nOverall, string sDescription)
        {
            // Only the overall percentage is shown; nProgress is not used.
            System.Console.Title = sDescription + " " + nOverall.ToString() + "%";
        }

    }
}
