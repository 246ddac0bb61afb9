// Stand-in for the instrument client library's feature lock (BRILAVEL.GENNECT.Communication.CommFeatureManager):
// which program of the suite talks to which instruments, shared through a file so that two programs
// don't drive the same instruments at once.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;

namespace BRILAVEL.GENNECT.Communication
{
    public enum CommFeatureType
    {
        ExternalCommunication,
        CommFeaturettype_Logging,
        CommFeaturettype_MonitorMapRealtime,
    }

    [DataContract]
    public class ModelSerialInfo
    {
        [DataMember(Name = "model")]
        public string Model { get; set; }
        [DataMember(Name = "serial")]
        public string Serial { get; set; }

        public ModelSerialInfo(string model, string serial)
        {
            Model = model;
            Serial = serial;
        }
    }

    [DataContract]
    public class CommFeatureManager
    {
        [DataContract]
        public class Entry
        {
            [DataMember(Name = "type")]
            public CommFeatureType Type { get; set; }
            [DataMember(Name = "pid")]
            public int ProcessId { get; set; }
            [DataMember(Name = "instruments")]
            public List<ModelSerialInfo> Instruments { get; set; }
        }

        [DataMember(Name = "entries")]
        public List<Entry> Entries { get; set; } = new List<Entry>();

        public static string DataDir
        {
            get
            {
                string dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "BRILAVEL", "GENNECT");
                Directory.CreateDirectory(dir);
                return dir;
            }
        }

        public static string FilePath => Path.Combine(DataDir, "comm_feature.json");

        /// <summary>The shared state, or null when it can't be read.</summary>
        public static CommFeatureManager Load()
        {
            try
            {
                if (!File.Exists(FilePath)) return new CommFeatureManager();
                using (var fs = File.OpenRead(FilePath))
                {
                    var manager = (CommFeatureManager)new DataContractJsonSerializer(typeof(CommFeatureManager)).ReadObject(fs);
                    manager.Entries = (manager.Entries ?? new List<Entry>()).Where(e => IsAlive(e.ProcessId)).ToList();
                    return manager;
                }
            }
            catch (Exception)
            {
                return null;
            }
        }

        public void Update(CommFeatureType type, List<ModelSerialInfo> instruments)
        {
            int pid = Process.GetCurrentProcess().Id;
            Entries.RemoveAll(e => e.Type == type && e.ProcessId == pid);
            Entries.Add(new Entry { Type = type, ProcessId = pid, Instruments = instruments });
            Save();
        }

        public void Stop(CommFeatureType type)
        {
            int pid = Process.GetCurrentProcess().Id;
            Entries.RemoveAll(e => e.Type == type && e.ProcessId == pid);
            Save();
        }

        /// <summary>Whether a running program holds the feature.</summary>
        public bool IsCommunicating(CommFeatureType type)
        {
            return Entries.Any(e => e.Type == type && IsAlive(e.ProcessId));
        }

        private void Save()
        {
            using (var fs = File.Create(FilePath))
            {
                new DataContractJsonSerializer(typeof(CommFeatureManager)).WriteObject(fs, this);
            }
        }

        private static bool IsAlive(int pid)
        {
            try { return !Process.GetProcessById(pid).HasExited; } catch { return false; }
        }
    }
}
