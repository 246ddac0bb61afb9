/*
 * Decides which instrument models each suite function accepts on each interface, and the lowest
 * firmware version per model. Both defines are read from JSON files in the GENNECT common
 * directory. When a file is absent, the twelve LAN model names here are used. The instrument
 * define is always completed, so every function and every interface has a list. The version define
 * taken from a file is returned as read. CompatibleVersion compares versions part by part as
 * numbers and formats them in the "V1.23" style.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.Serialization;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;

namespace BRILAVEL.GENNECT.One.Common.Model
{
    // Which instruments (model name prefixes) each function of the suite works with, per interface, and
    // from which firmware version. Read from FunctionInstrumentDefine.json / FunctionCompatibleVersionDefine.json
    // in the suite's common directory (GetProgramFilesCommonDir(GENNECT)); without a file the LAN instruments
    // the suite's code names are taken for every function, from any version.
    internal static class FunctionDefineDefaults
    {
        /// <summary>
        /// These are the fallback LAN models for both defines when no file supplies them.
        /// </summary>
        internal static readonly string[] LanModels =
            { "LR840", "LR841", "LR8450", "MR6000", "PW3360", "PW3365", "PW3390", "3390", "PW6001", "PQ3100", "BT3554", "3554" };

        internal static T Load<T>(string fileName) where T : class
        {
            string path = Path.Combine(CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.GENNECT, false), fileName);
            // This returns null when the file is absent, and each GetDefine falls back on
            // defaults.
            return File.Exists(path) ? JsonSerializer.Deserialize<T>(File.ReadAllText(path)) : null;
        }
    }

    /// <summary>Instruments each function works with, per interface.</summary>
    [DataContract]
    public class FunctionInstrumentDefine
    {
        [DataContract]
        public class InstrumentDefine
        {
            [DataMember(Name = "instruments")]
            public Dictionary<EInstInterface, List<string>> InstrumentMap { get; set; } = new Dictionary<EInstInterface, List<string>>();
        }

        [DataMember(Name = "functions")]
        public Dictionary<FunctionalityType, InstrumentDefine> FunctionMap { get; set; } = new Dictionary<FunctionalityType, InstrumentDefine>();

        public static FunctionInstrumentDefine GetDefine()
        {
            var define = FunctionDefineDefaults.Load<FunctionInstrumentDefine>("FunctionInstrumentDefine.json") ?? new FunctionInstrumentDefine();
            if (define.FunctionMap == null) define.FunctionMap = new Dictionary<FunctionalityType, InstrumentDefine>();
            // Any function in the file switches off the LAN defaults. For example, a file naming
            // only Input gives LAN empty lists for the other functions, not the twelve models.
            bool fromFile = define.FunctionMap.Count > 0;
            foreach (FunctionalityType f in Enum.GetValues(typeof(FunctionalityType)))
            {
                InstrumentDefine d;
                // A missing or null entry for a function is replaced, so callers can index any
                // FunctionalityType.
                if (!define.FunctionMap.TryGetValue(f, out d) || d == null) define.FunctionMap[f] = d = new InstrumentDefine();
                if (d.InstrumentMap == null) d.InstrumentMap = new Dictionary<EInstInterface, List<string>>();
                // EInstInterface has several names per value, and Distinct visits each value once.
                // That makes six interfaces, All included.
                foreach (EInstInterface i in Enum.GetValues(typeof(EInstInterface)).Cast<EInstInterface>().Distinct())
                {
                    // Each function gets its own copy of the model list, so changing one
                    // function's list leaves the others alone.
                    if (!d.InstrumentMap.ContainsKey(i))
                        d.InstrumentMap[i] = !fromFile && i == EInstInterface.LAN ? FunctionDefineDefaults.LanModels.ToList() : new List<string>();
                }
            }
            return define;
        }
    }

    /// <summary>From which firmware version each instrument works with each function.</summary>
    [DataContract]
    public class FunctionCompatibleVersionDefine
    {
        [DataContract]
        public class InstrumentCompatibleVersionVersionMap
        {
            /// <summary>A firmware version "V1.23" / "1.23" / "1.2.3".</summary>
            [DataContract]
            public class CompatibleVersion
            {
                [DataMember(Name = "version")] public string Text { get; set; }

                public CompatibleVersion(string text)
                {
                    Text = text ?? "";
                }

                private int[] Parts()
                {
                    // Text is cut at its first digit and split on dots, and each part's leading
                    // digits are read as a number (0 if none). "V1.23" gives [1,23], "1.2.3" gives
                    // [1,2,3] and "1.2a" gives [1,2].
                    return new string(Text.SkipWhile(c => !char.IsDigit(c)).ToArray())
                        .Split('.').Select(s => { int n; return int.TryParse(new string(s.TakeWhile(char.IsDigit).ToArray()), out n) ? n : 0; })
                        .ToArray();
                }

                /// <summary>True when this version is the given one or later.</summary>
                public bool IsGreaterThan(CompatibleVersion other)
                {
                    // A null version counts as older.
                    if (other == null) return true;
                    int[] a = Parts(), b = other.Parts();
                    // A missing part counts as 0, so "1.2" equals "1.2.0". Parts compare as whole
                    // numbers, so "1.23" is later than "1.3" because 23 > 3.
                    for (int i = 0; i < Math.Max(a.Length, b.Length); i++)
                    {
                        int x = i < a.Length ? a[i] : 0, y = i < b.Length ? b[i] : 0;
                        if (x != y) return x > y;
                    }
                    // Equal versions return true, so this is "same or later".
                    return true;
                }

                /// <summary>The version as the maker writes it: "V1.23".</summary>
                public string GetBrilavelVersionStr()
                {
                    int[] p = Parts();
                    // Parts after the first are padded to two digits: [1,5] gives "V1.05" and
                    // [1,2,3] gives "V1.02.03". Text with no digits gives "".
                    return p.Length == 0 ? "" : "V" + string.Join(".", p.Select((n, i) => i == 0 ? n.ToString() : n.ToString("00")));
                }
            }

            /// <summary>
            /// The map is keyed by model name.
            /// </summary>
            [DataMember(Name = "instruments")]
            public Dictionary<string, CompatibleVersion> InstrumentCompatibleVersionMap { get; set; } = new Dictionary<string, CompatibleVersion>();
        }

        [DataMember(Name = "functions")]
        public Dictionary<FunctionalityType, InstrumentCompatibleVersionVersionMap> FunctionMap { get; set; } = new Dictionary<FunctionalityType, InstrumentCompatibleVersionVersionMap>();

        public static FunctionCompatibleVersionDefine GetDefine()
        {
            var define = FunctionDefineDefaults.Load<FunctionCompatibleVersionDefine>("FunctionCompatibleVersionDefine.json");
            // A file's define is returned without adding functions or models it lacks.
            if (define != null && define.FunctionMap != null) return define;
            define = new FunctionCompatibleVersionDefine();
            foreach (FunctionalityType f in Enum.GetValues(typeof(FunctionalityType)))
            {
                var map = new InstrumentCompatibleVersionVersionMap();
                // Every LAN model gets minimum "0.00", parts [0,0], which any version passes in
                // IsGreaterThan.
                foreach (string model in FunctionDefineDefaults.LanModels) map.InstrumentCompatibleVersionMap[model] = new InstrumentCompatibleVersionVersionMap.CompatibleVersion("0.00");
                define.FunctionMap[f] = map;
            }
            return define;
        }
    }
}
