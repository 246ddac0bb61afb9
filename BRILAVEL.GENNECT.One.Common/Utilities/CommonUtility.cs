using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace BRILAVEL.GENNECT.One.Common.Utilities
{
    /// <summary>Formatting, splitting, file and rounding helpers shared by the suite.</summary>
    public static class CommonUtility
    {
        /// <summary>Time resolution of real-time logging.</summary>
        public enum TimeResolutionAbs
        {
            Time0_001Sec,
            Time0_1Sec,
        }

        /// <summary>Unit to which DateTime values are rounded.</summary>
        public enum EDateTimeRoundUnit
        {
            eHour,
            eDay,
            eMonth,
            eYear,
        }

        public static readonly string CrLfStr = "\r\n";

        /// <summary>Image file extensions the viewers open (with the dot, any case).</summary>
        public static readonly HashSet<string> SupportedImageExtensions =
            new HashSet<string>(StringComparer.OrdinalIgnoreCase) { ".jpg", ".jpeg", ".png", ".gif", ".bmp" };

        #region date and time
        /// <summary>"yyyyMMddHHmmss": time stamps in file names.</summary>
        public static string GetSimpleDateTimeString(DateTime dt)
        {
            return dt.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture);
        }

        /// <summary>"yyyy/MM/dd HH:mm:ss": CommonHeader.Datetime.</summary>
        public static string GetDateTimeString(DateTime dt)
        {
            return dt.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture);
        }

        /// <summary>"yyyy/MM/dd": CommonHeader.Date.</summary>
        public static string GetYYYYMMDD(DateTime dt)
        {
            return dt.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture);
        }

        /// <summary>"HH:mm:ss": CommonHeader.Time.</summary>
        public static string GetHHMMSS(DateTime dt)
        {
            return dt.ToString("HH:mm:ss", CultureInfo.InvariantCulture);
        }

        public static DateTime RoundDown(DateTime dt, EDateTimeRoundUnit unit)
        {
            switch (unit)
            {
                case EDateTimeRoundUnit.eHour: return new DateTime(dt.Year, dt.Month, dt.Day, dt.Hour, 0, 0, dt.Kind);
                case EDateTimeRoundUnit.eDay: return new DateTime(dt.Year, dt.Month, dt.Day, 0, 0, 0, dt.Kind);
                case EDateTimeRoundUnit.eMonth: return new DateTime(dt.Year, dt.Month, 1, 0, 0, 0, dt.Kind);
                default: return new DateTime(dt.Year, 1, 1, 0, 0, 0, dt.Kind);
            }
        }

        public static DateTime RoundUp(DateTime dt, EDateTimeRoundUnit unit)
        {
            DateTime down = RoundDown(dt, unit);
            if (down == dt) return dt;
            switch (unit)
            {
                case EDateTimeRoundUnit.eHour: return down.AddHours(1);
                case EDateTimeRoundUnit.eDay: return down.AddDays(1);
                case EDateTimeRoundUnit.eMonth: return down.AddMonths(1);
                default: return down.AddYears(1);
            }
        }
        #endregion

        #region numbers
        /// <summary>Rounds up to an integer.</summary>
        public static int RoundUp(double value)
        {
            return (int)Math.Ceiling(value);
        }

        /// <summary>Rounds up to a multiple of 10.</summary>
        public static int GetRoundUp10(int value)
        {
            return (int)Math.Ceiling(value / 10.0) * 10;
        }

        /// <summary>The value cut (not rounded) to the given number of decimals.</summary>
        public static string StringAdjustDown(double value, int digits)
        {
            if (double.IsNaN(value) || double.IsInfinity(value)) return value.ToString(CultureInfo.InvariantCulture);
            if (digits < 0) digits = 0;
            decimal scale = (decimal)Math.Pow(10, digits);
            decimal cut = decimal.Truncate((decimal)value * scale) / scale;
            return cut.ToString("F" + digits, CultureInfo.InvariantCulture);
        }

        /// <summary>A number written with '.' rewritten with the given decimal symbol.</summary>
        public static string GetDoubleString(string value, string decimalSymbol)
        {
            if (string.IsNullOrEmpty(value) || string.IsNullOrEmpty(decimalSymbol) || decimalSymbol == ".") return value;
            return value.Replace(".", decimalSymbol);
        }
        #endregion

        #region strings
        /// <summary>Joins the strings with the separator.</summary>
        public static string SetSplit(List<string> list, char separator)
        {
            return list == null ? "" : string.Join(separator.ToString(), list);
        }

        /// <summary>Joins the strings with spaces.</summary>
        public static string SetSplit_Space(List<string> list)
        {
            return SetSplit(list, ' ');
        }

        public static List<string> GetSplit(string text, char separator, StringSplitOptions options = StringSplitOptions.None)
        {
            return string.IsNullOrEmpty(text) ? new List<string>() : text.Split(new[] { separator }, options).ToList();
        }

        /// <summary>The characters of an instrument's answer, without separators and line ends.</summary>
        public static List<char> GetChars(string text)
        {
            return string.IsNullOrEmpty(text)
                ? new List<char>()
                : text.Where(c => c != ',' && !char.IsWhiteSpace(c)).ToList();
        }

        /// <summary>The bits of the bytes, least significant bit of the first byte first.</summary>
        public static bool GetBitArray(List<byte> bytes, out BitArray bits)
        {
            bits = null;
            if (bytes == null || bytes.Count == 0) return false;
            bits = new BitArray(bytes.ToArray());
            return true;
        }

        /// <summary>Two-letter ISO name of the culture's language ("ja", "en" ...), as viewers get it on the command line.</summary>
        public static string GetIsoLanguageName(CultureInfo culture)
        {
            return culture == null ? "" : culture.TwoLetterISOLanguageName;
        }

        /// <summary>Font family for reports in the given UI language.</summary>
        public static string GetDefaultFontFamily(CultureInfo culture)
        {
            switch (culture == null ? "" : culture.TwoLetterISOLanguageName)
            {
                case "ja": return "Meiryo UI";
                case "zh": return "Microsoft YaHei";
                default: return "Arial";
            }
        }
        #endregion

        /// <summary>A deep copy of a [Serializable] object graph (binary serialization).</summary>
        public static T DeepClone<T>(this T src)
        {
            if (src == null) return default(T);
            using (var ms = new MemoryStream())
            {
                var bf = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
                bf.Serialize(ms, src);
                ms.Position = 0;
                return (T)bf.Deserialize(ms);
            }
        }

        #region files
        /// <summary>Files under dir whose extension is ext (any case).</summary>
        public static List<string> GetFiles(string dir, string ext, bool recursive)
        {
            return GetFiles(dir, new List<string> { ext }, recursive);
        }

        /// <summary>Files under dir whose extension is one of exts (any case).</summary>
        public static List<string> GetFiles(string dir, List<string> exts, bool recursive)
        {
            if (string.IsNullOrEmpty(dir) || !Directory.Exists(dir)) return new List<string>();
            var wanted = new HashSet<string>(exts ?? new List<string>(), StringComparer.OrdinalIgnoreCase);
            return Directory.GetFiles(dir, "*", recursive ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly)
                .Where(f => wanted.Contains(Path.GetExtension(f)))
                .OrderBy(f => f, StringComparer.Ordinal)
                .ToList();
        }

        /// <summary>The folder holding a file.</summary>
        public static string GetFolderPath(string file)
        {
            return string.IsNullOrEmpty(file) ? "" : Path.GetDirectoryName(file);
        }

        /// <summary>Deletes a folder with all it holds (or a file); errors are ignored.</summary>
        public static void DeleteFilesDirsNoExcepiton(string path)
        {
            try
            {
                if (Directory.Exists(path)) Directory.Delete(path, true);
                else if (File.Exists(path)) File.Delete(path);
            }
            catch (IOException) { }
            catch (UnauthorizedAccessException) { }
        }

        public static void DeleteDirs(List<string> dirs)
        {
            if (dirs == null) return;
            foreach (string dir in dirs) DeleteFilesDirsNoExcepiton(dir);
        }

        public static void DeleteFiles(List<string> files)
        {
            if (files == null) return;
            foreach (string file in files) DeleteFilesDirsNoExcepiton(file);
        }

        /// <summary>True when the file exists and can be opened for reading.</summary>
        public static bool IsFileAccessible(string file)
        {
            try
            {
                using (File.Open(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)) { }
                return true;
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException || ex is ArgumentException || ex is NotSupportedException)
            {
                return false;
            }
        }
        #endregion
    }
}
