using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;

namespace BRILAVEL.GENNECT.One.Common.Utilities
{
    /// <summary>Group of a data set's content as the viewers and plug-ins see it (several spellings in use).</summary>
    public enum EFileGroup
    {
        None = 0,
        NON = None,
        Unknow = None,
        Image = 1,
        IMAGE = Image,
        MemoImage = Image,
        PBATTERY_MEASUREMENT = Image,
        PDF = 2,
        Document = PDF,
        TextData = 3,
        Data = TextData,
        OTHER = TextData,
        Logging = 4,
        RtMonitor = Logging,
    }

    /// <summary>Data group of a data set in the data bank; it decides which files of its folder are data files.</summary>
    public enum EDataGroupDB
    {
        Unknown = -1,
        Default = 0,
        BINARY = 1,
        Logging = 2,
        RTLogging = 3,
        ReportLogging = 4,
        Setting = 5,
    }

    /// <summary>Common directories of the suite (see CommonHeaderUtility.GetProgramFilesCommonDir).</summary>
    public enum ProgramFilesCommonDirType
    {
        GENNECT,
        Brilavel,
        ADD_WORKDIR,
        SmartDevice,
        Plugin_Periphery,
        Plugin_Import,
        Plugin_Viewer,
        Plugin_DeviceSetting,
        Plugin_Setting,
    }

    /// <summary>Why a .hok archive could not be read.</summary>
    public enum ErrorArchive
    {
        None = 0,
        FileNotFound,
        InvalidArchive,
        ExtractFailed,
        HeaderNotFound,
    }

    /// <summary>
    /// Common headers and the data bank.
    ///
    /// Rules (kept by every plug-in and viewer):
    /// - Root: appSetting "GennectCommonDir", else environment variable GENNECT_COMMON_DIR, else
    ///   &lt;CommonApplicationData&gt;/BRILAVEL/GENNECT. GetProgramFilesCommonDir(GENNECT) and (Brilavel) are this
    ///   root, which is the data bank (the _data_store the host hands to plug-ins); ADD_WORKDIR is &lt;root&gt;/work,
    ///   SmartDevice &lt;root&gt;/SmartDevice, Plugin_X &lt;root&gt;/plugin/&lt;x&gt;.
    /// - Data bank: one folder per data set, &lt;root&gt;/&lt;CommonHeader.Folder&gt; (a GUID; an absolute Folder is
    ///   taken as it is), holding the data files directly. JSON data groups (Default, Logging, RTLogging,
    ///   ReportLogging, Setting) have *.json data files; BINARY ("*_img", "pdf") has the other files.
    /// - Header file: UTF-8 JSON array of CommonHeader (DataMember names). One handed to a viewer lies alone
    ///   in a folder of its own (the viewer deletes that folder when done).
    /// - .hok archive: a zip holding header file(s) (*.json) at its root and one folder per data set named
    ///   by its header's Folder, holding that set's data file.
    /// </summary>
    public static class CommonHeaderUtility
    {
        /// <summary>Plug-in names and their specific data folders, filled by the host after loading plug-ins.</summary>
        public static readonly PluginRepository PluginRepo = new PluginRepository();

        private static string GetRootDir()
        {
            string dir = null;
            try { dir = ConfigurationManager.AppSettings["GennectCommonDir"]; } catch (ConfigurationErrorsException) { }
            if (string.IsNullOrEmpty(dir)) dir = Environment.GetEnvironmentVariable("GENNECT_COMMON_DIR");
            if (string.IsNullOrEmpty(dir))
                dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "BRILAVEL", "GENNECT");
            return dir;
        }

        /// <summary>A common directory of the suite; create makes it when missing.</summary>
        public static string GetProgramFilesCommonDir(ProgramFilesCommonDirType type, bool create)
        {
            string root = GetRootDir();
            string dir;
            switch (type)
            {
                case ProgramFilesCommonDirType.ADD_WORKDIR: dir = Path.Combine(root, "work"); break;
                case ProgramFilesCommonDirType.SmartDevice: dir = Path.Combine(root, "SmartDevice"); break;
                case ProgramFilesCommonDirType.Plugin_Periphery: dir = Path.Combine(root, "plugin", "periphery"); break;
                case ProgramFilesCommonDirType.Plugin_Import: dir = Path.Combine(root, "plugin", "import"); break;
                case ProgramFilesCommonDirType.Plugin_Viewer: dir = Path.Combine(root, "plugin", "viewer"); break;
                case ProgramFilesCommonDirType.Plugin_DeviceSetting: dir = Path.Combine(root, "plugin", "devicesetting"); break;
                case ProgramFilesCommonDirType.Plugin_Setting: dir = Path.Combine(root, "plugin", "setting"); break;
                default: dir = root; break;
            }
            if (create) Directory.CreateDirectory(dir);
            return dir;
        }

        /// <summary>Data group of a data type ("general", "logging", "picture_img", "pdf" ...).</summary>
        public static EDataGroupDB GetDataGroup(string type)
        {
            if (string.IsNullOrEmpty(type)) return EDataGroupDB.Unknown;
            if (type.EndsWith("_img") || type.EndsWith("pdf")) return EDataGroupDB.BINARY;
            if (type == "logging") return EDataGroupDB.RTLogging;
            if (type.EndsWith("_thresh")) return EDataGroupDB.Setting;
            return EDataGroupDB.Default;
        }

        public static EDataGroupDB ConvertFileGroup2DataGroup(this EFileGroup fileGroup)
        {
            switch (fileGroup)
            {
                case EFileGroup.Image:
                case EFileGroup.PDF:
                    return EDataGroupDB.BINARY;
                case EFileGroup.Logging:
                    return EDataGroupDB.RTLogging;
                case EFileGroup.TextData:
                    return EDataGroupDB.Default;
                default:
                    return EDataGroupDB.Unknown;
            }
        }

        /// <summary>Full path of a data set's folder in the bank.</summary>
        private static string GetDataDir(string commonHeaderFolder)
        {
            return Path.IsPathRooted(commonHeaderFolder) ? commonHeaderFolder : Path.Combine(GetRootDir(), commonHeaderFolder);
        }

        /// <summary>The data files of a data set (sorted by name); false when the folder or its data files are missing.</summary>
        public static bool GetDataFileList(EDataGroupDB fileGroup, string commonHeaderFolder, out string dirPath, out List<string> dataFiles)
        {
            dirPath = "";
            dataFiles = new List<string>();
            if (fileGroup == EDataGroupDB.Unknown || string.IsNullOrEmpty(commonHeaderFolder)) return false;

            dirPath = GetDataDir(commonHeaderFolder);
            if (!Directory.Exists(dirPath)) return false;

            bool binary = fileGroup == EDataGroupDB.BINARY;
            dataFiles = Directory.GetFiles(dirPath)
                .Where(f => string.Equals(Path.GetExtension(f), ".json", StringComparison.OrdinalIgnoreCase) != binary)
                .OrderBy(f => f, StringComparer.Ordinal)
                .ToList();
            return dataFiles.Count > 0;
        }

        /// <summary>Reads a header file (JSON array of CommonHeader).</summary>
        public static bool GetHeader(string file, out List<CommonHeader> headers)
        {
            headers = null;
            if (string.IsNullOrEmpty(file) || !File.Exists(file)) return false;
            headers = JsonSerializer.Deserialize<List<CommonHeader>>(File.ReadAllText(file, Encoding.UTF8));
            if (headers == null) return false;
            headers.RemoveAll(h => h == null);
            return true;
        }

        /// <summary>
        /// The header's fields for display: field name -> values. The type is shown by the name the
        /// plug-ins give it (pluginTypeNames: type -> display name) when there is one.
        /// </summary>
        public static bool GetHeaderPropertyValue(CommonHeader header, Dictionary<string, string> pluginTypeNames, out Dictionary<string, List<string>> values)
        {
            values = new Dictionary<string, List<string>>();
            if (header == null) return false;
            string typeName;
            if (pluginTypeNames == null || header.Type == null || !pluginTypeNames.TryGetValue(header.Type, out typeName)) typeName = header.Type;
            values["Type"] = new List<string> { typeName ?? "" };
            values["Title"] = new List<string> { header.Title ?? "" };
            values["Datetime"] = new List<string> { header.Datetime ?? "" };
            values["Model"] = header.Model ?? new List<string>();
            values["Serial"] = header.Serial ?? new List<string>();
            values["Instrument"] = header.Instrument ?? new List<string>();
            values["Tag"] = header.Tag ?? new List<string>();
            values["Comment"] = new List<string> { header.Comment ?? "" };
            values["Additional"] = header.Additional ?? new List<string>();
            return true;
        }

        /// <summary>Extracts a .hok archive into workDir (overwriting); outFiles gets the extracted files.</summary>
        public static bool ExtractHok(string hok, string workDir, ref List<string> outFiles, out ErrorArchive error)
        {
            error = ErrorArchive.None;
            if (outFiles == null) outFiles = new List<string>();
            if (string.IsNullOrEmpty(hok) || !File.Exists(hok))
            {
                error = ErrorArchive.FileNotFound;
                return false;
            }
            try
            {
                string root = Path.GetFullPath(workDir);
                Directory.CreateDirectory(root);
                using (ZipArchive zip = ZipFile.OpenRead(hok))
                {
                    foreach (ZipArchiveEntry entry in zip.Entries)
                    {
                        string name = entry.FullName.Replace('\\', '/');
                        string target = Path.GetFullPath(Path.Combine(root, name.Replace('/', Path.DirectorySeparatorChar)));
                        if (name.EndsWith("/"))
                        {
                            Directory.CreateDirectory(target);
                            continue;
                        }
                        Directory.CreateDirectory(Path.GetDirectoryName(target));
                        entry.ExtractToFile(target, true);
                        outFiles.Add(target);
                    }
                }
            }
            catch (InvalidDataException)
            {
                error = ErrorArchive.InvalidArchive;
                return false;
            }
            catch (IOException)
            {
                error = ErrorArchive.ExtractFailed;
                return false;
            }
            catch (UnauthorizedAccessException)
            {
                error = ErrorArchive.ExtractFailed;
                return false;
            }
            return true;
        }

        /// <summary>
        /// Sorts the files extracted from a .hok: headers gets the header files (*.json at the archive's root),
        /// folders the data set folders (the root's sub-folders).
        /// </summary>
        public static bool ExtractHeaderContents(List<string> extractedFiles, ref List<string> headers, ref List<string> folders, out ErrorArchive error)
        {
            error = ErrorArchive.None;
            if (headers == null) headers = new List<string>();
            if (folders == null) folders = new List<string>();
            if (extractedFiles == null || extractedFiles.Count == 0)
            {
                error = ErrorArchive.HeaderNotFound;
                return false;
            }

            // The archive's root is the folder of its shallowest file.
            string root = extractedFiles.Select(Path.GetDirectoryName)
                .OrderBy(d => d.Count(c => c == Path.DirectorySeparatorChar)).First();
            foreach (string file in extractedFiles)
            {
                string dir = Path.GetDirectoryName(file);
                if (dir == root)
                {
                    if (string.Equals(Path.GetExtension(file), ".json", StringComparison.OrdinalIgnoreCase)) headers.Add(file);
                    continue;
                }
                string rel = dir.Substring(root.Length).TrimStart(Path.DirectorySeparatorChar);
                string top = Path.Combine(root, rel.Split(Path.DirectorySeparatorChar)[0]);
                if (!folders.Contains(top)) folders.Add(top);
            }
            if (headers.Count == 0)
            {
                error = ErrorArchive.HeaderNotFound;
                return false;
            }
            return true;
        }

        /// <summary>The data file of a data set folder under dir (the first by name).</summary>
        public static bool CheckDataExist(string dir, string folder, out string path)
        {
            path = "";
            if (string.IsNullOrEmpty(dir) || string.IsNullOrEmpty(folder)) return false;
            string full = Path.Combine(dir, folder);
            if (!Directory.Exists(full)) return false;
            path = Directory.GetFiles(full).OrderBy(f => f, StringComparer.Ordinal).FirstOrDefault() ?? "";
            return path.Length > 0;
        }
    }

    /// <summary>Plug-in names with their specific data folder names.</summary>
    public class PluginRepository
    {
        private readonly Dictionary<string, List<string>> mPlugins = new Dictionary<string, List<string>>();

        public void Clear()
        {
            mPlugins.Clear();
        }

        public void AddPlugin(string name, List<string> folderNames)
        {
            if (string.IsNullOrEmpty(name)) return;
            mPlugins[name] = folderNames ?? new List<string>();
        }
    }
}
