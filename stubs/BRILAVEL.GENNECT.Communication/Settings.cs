// Stand-in for the instrument client library's settings (Settings_BrilavelCommunicationLib), its port
// definition (HPortDefine), the instrument port names (ELanInstrumentPort) and its MAC -> identity map
// (LanScanBase). The addresses to search are a setting (this machine by default).
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using System.Text;

namespace BRILAVEL.GENNECT.Communication
{
    public sealed class Settings_BrilavelCommunicationLib : ApplicationSettingsBase
    {
        public static Settings_BrilavelCommunicationLib Default { get; } = (Settings_BrilavelCommunicationLib)Synchronized(new Settings_BrilavelCommunicationLib());

        /// <summary>The TCP port of each instrument model (JSON of <see cref="HPortDefine"/>).</summary>
        [UserScopedSetting]
        [DefaultSettingValue("{\"ports\":[{\"model\":\"LR8450\",\"port\":8802},{\"model\":\"LR8410\",\"port\":8802},{\"model\":\"MR6000\",\"port\":8802},{\"model\":\"PQ3100\",\"port\":8802},{\"model\":\"PW3360\",\"port\":8802},{\"model\":\"PW3365\",\"port\":8802}]}")]
        public string jsonPortDefine
        {
            get { return (string)this["jsonPortDefine"]; }
            set { this["jsonPortDefine"] = value; }
        }

        /// <summary>The addresses a LAN search tries, separated by commas.</summary>
        [UserScopedSetting]
        [DefaultSettingValue("127.0.0.1")]
        public string ScanAddresses
        {
            get { return (string)this["ScanAddresses"]; }
            set { this["ScanAddresses"] = value; }
        }

        public IEnumerable<string> GetScanAddresses()
        {
            return (ScanAddresses ?? string.Empty).Split(new[] { ',', ' ', ';' }, StringSplitOptions.RemoveEmptyEntries);
        }
    }

    [DataContract]
    public class HPortDefine
    {
        [DataContract]
        public class HPort
        {
            [DataMember(Name = "model")]
            public string Model { get; set; }
            [DataMember(Name = "port")]
            public int Port { get; set; }
        }

        [DataMember(Name = "ports")]
        public List<HPort> Ports { get; set; } = new List<HPort>();

        public static HPortDefine Load()
        {
            using (var ms = new MemoryStream(Encoding.UTF8.GetBytes(Settings_BrilavelCommunicationLib.Default.jsonPortDefine)))
            {
                return (HPortDefine)new DataContractJsonSerializer(typeof(HPortDefine)).ReadObject(ms);
            }
        }

        /// <summary>The port of the model (longest matching model name), else the first port.</summary>
        public int GetPort(string model)
        {
            HPort port = Ports.Where(p => !string.IsNullOrEmpty(model) && model.StartsWith(p.Model)).OrderByDescending(p => p.Model.Length).FirstOrDefault()
                         ?? Ports.FirstOrDefault();
            return port == null ? 0 : port.Port;
        }
    }

    /// <summary>Instrument ports offered for a LAN instrument: "_Auto", "_Manual", "_" (none) and the models.</summary>
    public enum ELanInstrumentPort
    {
        _,
        _Auto,
        _Manual,
        LR8450,
        LR8410,
        MR6000,
        PQ3100,
        PW3360,
        PW3365,
    }

    public static class LanScanBase
    {
        public static string MapMacIdnPath => Path.Combine(CommFeatureManager.DataDir, "lan_mac_idn.json");

        public static void SaveMapMacIdn(Dictionary<string, IDN> map)
        {
            var list = map.Select(p => new Dictionary<string, string>
            {
                { "mac", p.Key }, { "ip", p.Value.IP }, { "port", p.Value.Port }, { "vendor", p.Value.Vendor },
                { "model", p.Value.Model }, { "serial", p.Value.Serial }, { "version", p.Value.Version },
            }).ToList();
            using (var fs = File.Create(MapMacIdnPath))
            {
                new DataContractJsonSerializer(typeof(List<Dictionary<string, string>>), new DataContractJsonSerializerSettings { UseSimpleDictionaryFormat = true }).WriteObject(fs, list);
            }
        }
    }
}
