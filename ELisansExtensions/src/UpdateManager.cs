/*
 * Downloads update archives, unpacks them over an application folder, and hands off to an external
 * updater process. Save starts one asynchronous download per file and records each file's state in
 * the shared UpdateProgress list. Completion handlers change that list under ProgressLock from
 * other threads. Install calls Save when given a folder and polls RemainUpdateCount until no
 * download is still in progress. It fails if any download was aborted, otherwise it extracts each
 * archive through a temporary folder and copies the files into the target, keeping previous copies
 * with an .eskisurum suffix. Launch starts UpdateTool.exe with quoted arguments and ends the
 * current process.
 */
using ELisansController;
using Microsoft.VisualBasic.FileIO;
using SharpCompress.Archives;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;

namespace ELisansExtensions
{
    #region Updates
    /// <summary>
    /// Update Manager Class
    /// </summary>
    public static class UpdateManager
    {
        /// <summary>
        /// Update Process Progress Report Result List
        /// </summary>
        public static List<UpdateDownloadInfo> UpdateProgress = null;

        /// <summary>
        /// Guards every read and write of UpdateProgress, since download completion handlers modify
        /// it while Install and RemainUpdateCount read it.
        /// </summary>
        private static readonly object ProgressLock = new object();

        /// <summary>
        /// Update Downloadİnfo struct
        /// </summary>
        public struct UpdateDownloadInfo
        {
            /// <summary>
            /// File Name 
            /// </summary>
            public string FileName { get; set; }

            /// <summary>
            /// Status enum
            /// </summary>
            public UpdateDownloadStatus Status { get; set; }
        }

        /// <summary>
        /// Update Download Status enum
        /// </summary>
        public enum UpdateDownloadStatus
        {
            /// <summary>
            /// Download Aborted
            /// </summary>
            Aborted = 0,

            /// <summary>
            /// Downloading
            /// </summary>
            Processing = 1,

            /// <summary>
            /// Completed
            /// </summary>
            Completed = 2
        }

        /// <summary>
        /// Application versions save localize method
        /// </summary>
        /// <param name="path">Save folder path</param>
        /// <param name="updates">Service result list</param>
        public static void Save(string path, List<UpdateFile> updates)
        {

            // Replaces any list from an earlier call; the handlers below read the static field
            // when they run, so they write into whichever list it holds then.
            UpdateProgress = new List<UpdateDownloadInfo>();

            foreach (var update in updates)
            {
                // Resolved before the download starts, so a name pointing outside path throws here
                // and the remaining files are not started.
                var filePath = GetPathInFolder(path, update.FileName);

                lock (ProgressLock)
                    UpdateProgress.Add(new UpdateDownloadInfo() { FileName = update.FileName, Status = UpdateDownloadStatus.Processing });
                var wClient = new WebClient();

                wClient.DownloadDataCompleted += (o, e) =>
                {
                    // A failed or cancelled download turns the file's Processing entry into
                    // Aborted, which makes Install throw once every download has finished.
                    if (e.Error != null || e.Cancelled)
                    {
                        lock (ProgressLock)
                        {
                            UpdateProgress.RemoveAll(sr => sr.FileName == update.FileName && sr.Status == UpdateDownloadStatus.Processing);
                            UpdateProgress.Add(new UpdateDownloadInfo() { FileName = update.FileName, Status = UpdateDownloadStatus.Aborted });
                        }
                        wClient.Dispose();
                        return;
                    }

                    byte[] file = e.Result;

                    // The old file is deleted first because FileMode.CreateNew throws when the
                    // file already exists.
                    if (File.Exists(filePath))
                        File.Delete(filePath);

                    var fileStrm = new FileStream(filePath, FileMode.CreateNew);
                    fileStrm.Write(file, 0, file.Length);
                    fileStrm.Flush();
                    fileStrm.Close();
                    fileStrm.Dispose();

                    lock (ProgressLock)
                    {
                        // Swaps each non-Completed entry for this file name for a Completed one
                        // appended at the end, where the loop finds it already Completed and
                        // leaves it.
                        for (int i = 0; i < UpdateProgress.Count; i++)
                        {
                            if (UpdateProgress[i].FileName == update.FileName && UpdateProgress[i].Status != UpdateDownloadStatus.Completed)
                            {
                                UpdateProgress.Remove(UpdateProgress[i]);
                                UpdateProgress.Add(new UpdateDownloadInfo() { FileName = update.FileName, Status = UpdateDownloadStatus.Completed });
                            }

                        }
                    }


                    wClient.Dispose();
                };
                // Returns at once; Save finishes before any file is written, and callers learn of
                // completion only through UpdateProgress.
                wClient.DownloadDataAsync(new Uri(update.UpdatePath));

            }
        }

        /// <summary>
        /// Application versions localize method
        /// </summary>
        /// <param name="updates">Service result list</param>
        /// <param name="savePath">Save folder path</param>
        public static void Install(List<UpdateFile> updates, string savePath)
        {
            // With a null savePath no download starts and the progress list left by an earlier
            // Save is used as is.
            if (savePath != null) Save(savePath, updates);

            while (RemainUpdateCount() > 0) Thread.Sleep(TimeSpan.FromSeconds(5));

            // Polling ends only when no entry is Processing, so each file is now Completed or
            // Aborted; one Aborted entry fails the whole install before any file is replaced.
            lock (ProgressLock)
                if (UpdateProgress.Any(sr => sr.Status == UpdateDownloadStatus.Aborted))
                    throw new WebException("Update download was not completed.");

            foreach (var update in updates)
            {
                // A fresh GUID-named folder under the system temp path keeps each archive's
                // contents apart from other updates and earlier runs.
                string tempPath = Path.GetTempPath() + Guid.NewGuid().ToString();
                Directory.CreateDirectory(tempPath);
                var localFile = GetPathInFolder(savePath, update.FileName);
                var tempSaveFile = GetPathInFolder(tempPath, update.FileName);
                // The archive is opened from a copy, leaving the downloaded file in savePath
                // untouched.
                File.Copy(localFile, tempSaveFile, true);

                // LookForHeader lets SharpCompress search for the archive header instead of
                // requiring it at the very start of the file.
                IArchive zip = ArchiveFactory.Open(tempSaveFile, new SharpCompress.Readers.ReaderOptions { LookForHeader = true });
                foreach (var entry in zip.Entries)
                {
                    if (!entry.IsDirectory)
                    {
                        entry.WriteToDirectory(tempPath, new SharpCompress.Common.ExtractionOptions { Overwrite = true });
                    }
                }
                zip.Dispose();

                // The archive copy is removed so only extracted files remain in tempPath for the
                // copy loop below.
                File.Delete(tempSaveFile);

                // An existing key.xad is backed up as key.xad.eskisurum; an older backup is
                // deleted first because FileSystem.RenameFile throws when the new name is taken.
                if (File.Exists(update.ExtractPath.TrimEnd(new[] { '\\' }) + "\\" + "key.xad"))
                {
                    if (File.Exists(update.ExtractPath.TrimEnd(new[] { '\\' }) + "\\" + "key.xad" + ".eskisurum"))
                        File.Delete(update.ExtractPath.TrimEnd(new[] { '\\' }) + "\\" + "key.xad" + ".eskisurum");
                    FileSystem.RenameFile(update.ExtractPath.TrimEnd(new[] { '\\' }) + "\\" + "key.xad",
                        "key.xad" + ".eskisurum");
                }

                // Directory.GetFiles lists only the top level of tempPath, so files placed in
                // subfolders are not copied.
                foreach (var file in Directory.GetFiles(tempPath))
                {
                    var fileName = Path.GetFileName(file);
                    fileName = fileName.Trim('"');
                    Char lastChr = update.ExtractPath.Last();
                    // Drops one trailing character that is neither a backslash nor a letter or
                    // digit, for example C:\App. becomes C:\App; the shortened path is written
                    // back into the update object.
                    if (lastChr != '\\' && !Char.IsLetterOrDigit(lastChr))
                        update.ExtractPath = update.ExtractPath.Substring(0, update.ExtractPath.Length - 1);

                    if (File.Exists(update.ExtractPath.TrimEnd(new[] { '\\' }) + "\\" + fileName + ".eskisurum"))
                    {
                        File.Delete(update.ExtractPath.TrimEnd(new[] { '\\' }) + "\\" + fileName + ".eskisurum");
                    }
                    // The file being replaced is kept beside the new one as name.eskisurum, after
                    // any backup from an earlier update is removed.
                    if (File.Exists(update.ExtractPath.TrimEnd(new[] { '\\' }) + "\\" + fileName))
                    {
                        FileSystem.RenameFile(update.ExtractPath.TrimEnd(new[] { '\\' }) + "\\" + fileName,
                            fileName + ".eskisurum");
                    }

                    File.Copy(file, update.ExtractPath.TrimEnd(new[] { '\\' }) + "\\" + fileName, true);
                    File.Delete(file);
                }



                // Directory.Delete without recursion throws if tempPath is not empty, such as when
                // extraction produced subfolders.
                Directory.Delete(tempPath);
            }
        }

        /// <summary>
        /// Kalan Güncelleme Sayısı
        /// </summary>
        /// <returns></returns>
        public static int RemainUpdateCount()
        {
            // Counts downloads still in progress; throws if Save has never run, because
            // UpdateProgress is then null.
            lock (ProgressLock)
                return UpdateProgress.Count(sr => sr.Status == UpdateDownloadStatus.Processing);
        }

        /// <summary>
        /// Launches updating tool
        /// </summary>
        /// <param name="arguments">All information needed by remote service</param>
        public static void Launch(UpdateArguments arguments)
        {
            // Writes the full command line, without argument escaping, to updateTetik.txt in the
            // current working directory, replacing earlier content.
            var writer = new StreamWriter("updateTetik.txt", false);
            writer.Write(Application.StartupPath + "\\UpdateTool.exe" + string.Format(" \"{0}\" \"{1}\" \"{2}\" {3} \"{4}\" \"{5}\"", arguments.UpdateTitle, arguments.LicenceCode, arguments.LicencePass, arguments.ProductName, arguments.AppExecutePath, arguments.ReportFolderPath));
            writer.Flush();
            writer.Close();
            writer.Dispose();

            // Each text value is escaped and quoted; ProductName goes through string.Format and
            // stays unquoted.
            Process.Start(Application.StartupPath + "\\UpdateTool.exe", string.Format("\"{0}\" \"{1}\" \"{2}\" {3} \"{4}\" \"{5}\"", EscapeArgument(arguments.UpdateTitle), EscapeArgument(arguments.LicenceCode), EscapeArgument(arguments.LicencePass), arguments.ProductName, EscapeArgument(arguments.AppExecutePath), EscapeArgument(arguments.ReportFolderPath)));

            // Ends this process right after starting the tool, so no code after a Launch call
            // runs.
            Environment.Exit(Environment.ExitCode);
        }

        /// <summary>
        /// Builds the path of a file directly inside the given folder
        /// </summary>
        private static string GetPathInFolder(string folder, string fileName)
        {
            var filePath = folder + "\\" + fileName;
            var root = Path.GetFullPath(folder + "\\");
            var fullPath = Path.GetFullPath(filePath);
            // Example: folder C:\Upd with x.zip passes; ..\x.zip resolves to C:\x.zip outside the
            // root and sub\x.zip resolves to a different file name, so both throw. The
            // unnormalized concatenation is returned.
            if (string.IsNullOrEmpty(fileName) || Path.GetFileName(fullPath) != fileName ||
                !fullPath.StartsWith(root, StringComparison.OrdinalIgnoreCase))
                throw new ArgumentException("Update file name must not contain a folder.", "fileName");
            return filePath;
        }

        /// <summary>
        /// Escapes a value for use inside a quoted command line argument
        /// </summary>
        private static string EscapeArgument(string value)
        {
            // Null and empty values pass through unchanged and become empty quoted arguments in
            // Launch.
            if (string.IsNullOrEmpty(value)) return value;

            // Backslashes before a quote are doubled and the quote is escaped, so a\"b becomes
            // a\\\"b and the command line parser reads back a\"b.
            var escaped = Regex.Replace(value, "(\\\\*)\"", "$1$1\\\"");
            // Trailing backslashes are doubled so they do not escape the closing quote added in
            // Launch: C:\dir\ becomes C:\dir\\.
            return Regex.Replace(escaped, "(\\\\+)$", "$1$1");
        }
    }
    #endregion

    #region Arguments



    /// <summary>
    /// Carries the values Launch passes to UpdateTool.exe, in the order UpdateTitle, LicenceCode,
    /// LicencePass, ProductName, AppExecutePath, ReportFolderPath.
    /// </summary>
    public struct UpdateArguments
    {
        /// <summary>
        /// Update Window Title
        /// </summary>
        public string UpdateTitle { get; set; }
        /// <summary>
        /// Product Name of Application
        /// </summary>
        public ProductName ProductName { get; set; }
        /// <summary>
        /// License Code of Product
        /// </summary>
        public string LicenceCode { get; set; }

        /// <summary>
        /// License Password of Product
        /// </summary>
        public string LicencePass { get; set; }
        /// <summary>
        /// New Application Path
        /// </summary>
        public string AppExecutePath { get; set; }

        /// <summary>
        /// Report File Location Path
        /// </summary>
        public string ReportFolderPath { get; set; }
    }
    #endregion
}
