// Stands in for the COM zip component "ZIPLight" (polarziplight.dll, coclass POLARZIPLIGHTLib.ZIPLightClass),
// which needs COM. Has the members its callers use (007 FrmNewDownloader, 011 frmEvalutation) and hands
// on to System.IO.Compression. Compiled into 004 (POLARZIPLIGHTLib.csproj), whose ZIPLight interface names it as coclass.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Text.RegularExpressions;

namespace POLARZIPLIGHTLib
{
    public class ZIPLightStandIn : ZIPLight
    {
        public string ZipFileName { get; set; }
        public string ExtractDirectory { get; set; }
        public string SourceDirectory { get; set; }
        /// <summary>A file name mask: "*.*", a name, "*.ext". Empty means all files.</summary>
        public string FilesToProcess { get; set; }
        public bool RecurseSubDirectories { get; set; }
        public bool Overwrite { get; set; }

        /// <summary>Zips the files of SourceDirectory that fit the mask into ZipFileName. Overwrite makes a new
        /// archive; otherwise files are added to an existing one, keeping entries already there.</summary>
        public int Add()
        {
            if (!Directory.Exists(SourceDirectory)) return (int)pzePolarZipErrorConstants.pzeErrorSourceDir;
            var files = new List<KeyValuePair<string, string>>();
            Collect(new DirectoryInfo(SourceDirectory), "", files);
            if (files.Count == 0) return (int)pzePolarZipErrorConstants.pzeErrorNothingToDo;
            try
            {
                if (Overwrite && File.Exists(ZipFileName)) File.Delete(ZipFileName);
                using (var zip = ZipFile.Open(ZipFileName, ZipArchiveMode.Update))
                    foreach (var f in files)
                        if (zip.GetEntry(f.Key) == null) zip.CreateEntryFromFile(f.Value, f.Key);
            }
            catch (IOException) { return (int)pzePolarZipErrorConstants.pzeErrorWriting; }
            return 0;
        }

        private void Collect(DirectoryInfo dir, string prefix, List<KeyValuePair<string, string>> files)
        {
            foreach (var f in dir.GetFiles())
                if (Fits(f.Name)) files.Add(new KeyValuePair<string, string>(prefix + f.Name, f.FullName));
            if (RecurseSubDirectories)
                foreach (var d in dir.GetDirectories()) Collect(d, prefix + d.Name + "/", files);
        }

        /// <summary>Unzips the entries that fit the mask into ExtractDirectory; entries in folders only with
        /// RecurseSubDirectories, keeping the folders. Files already there are replaced only with Overwrite.</summary>
        public int Extract()
        {
            if (!File.Exists(ZipFileName)) return (int)pzePolarZipErrorConstants.pzeErrorZipNotFound;
            if (string.IsNullOrEmpty(ExtractDirectory)) return (int)pzePolarZipErrorConstants.pzeErrorNoExtractDir;
            int found = 0;
            try
            {
                using (var zip = ZipFile.OpenRead(ZipFileName))
                    foreach (var e in zip.Entries)
                    {
                        string name = e.FullName.Replace('\\', '/');
                        if (name.EndsWith("/") || (!RecurseSubDirectories && name.Contains("/")) || !Fits(name.Substring(name.LastIndexOf('/') + 1))) continue;
                        found++;
                        string target = Path.Combine(ExtractDirectory, name.Replace('/', Path.DirectorySeparatorChar));
                        if (File.Exists(target) && !Overwrite) continue;
                        Directory.CreateDirectory(Path.GetDirectoryName(target));
                        e.ExtractToFile(target, true);
                    }
            }
            catch (InvalidDataException) { return (int)pzePolarZipErrorConstants.pzeErrorUnzipNoZip; }
            catch (IOException) { return (int)pzePolarZipErrorConstants.pzeErrorUnzipGeneric; }
            return found == 0 ? (int)pzePolarZipErrorConstants.pzeErrorNoMatch : 0;
        }

        private bool Fits(string name)
        {
            string mask = FilesToProcess;
            if (string.IsNullOrEmpty(mask) || mask == "*.*") return true;
            return Regex.IsMatch(name, "^" + Regex.Escape(mask).Replace(@"\*", ".*").Replace(@"\?", ".") + "$", RegexOptions.IgnoreCase);
        }

        // Listing and deleting are not used by the callers.
        public int List() { throw new NotSupportedException(); }
        public int Delete() { throw new NotSupportedException(); }

        // The callers subscribe to no event.
        public event _IZIPLightEvents_ErrorEventHandler Error;
        public event _IZIPLightEvents_ProcessStartedEventHandler ProcessStarted;
        public event _IZIPLightEvents_ProcessEndedEventHandler ProcessEnded;
        public event _IZIPLightEvents_FileStatusEventHandler FileStatus;
        public event _IZIPLightEvents_FileInfoEventHandler FileInfo;
    }
}
