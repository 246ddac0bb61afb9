// Stand-in for the instrument client library's LAN search (BRILAVEL.GENNECT.Communication.HLanScan,
// its config, results and completed-event args). No ARP or UDP broadcast: every address named by
// Settings_BrilavelCommunicationLib.ScanAddresses is tried on every port of the port definition over
// TCP, and what answers "*IDN?" and ":SYST:MAC?" is an instrument.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace BRILAVEL.GENNECT.Communication
{
    public enum LanScanType
    {
        Arp,
        ArpPort,
        TcpParallel,
    }

    public enum LanScanCompleteState
    {
        Normal,
        Error,
    }

    public class HLanScanConfig
    {
        public LanScanType LanScanType { get; set; }
        public HPortDefine PortDefine { get; set; }
        public bool IsUdpLoggerFull { get; set; }
        public Action<object> Completion { get; set; }
        public bool IsConsoleCall { get; set; }
        public int ArpReceiveTimeout { get; set; } = 1000;
        public int UdpReceiveTimeout { get; set; } = 1000;
        public List<ConnectionLan> TcpConnections { get; set; } = new List<ConnectionLan>();
        public int TcpConnectTimeout { get; set; } = 1000;
        public int TcpReceiveTimeout { get; set; } = 3000;
    }

    public class HLanScanResultEntity
    {
        public string Id { get; set; }
        public IDN IDN { get; set; }
        public string Mac { get; set; }
        public string Port { get; set; }
        public bool IsSuccess { get; set; }
    }

    public class HLanScanResult
    {
        public List<HLanScanResultEntity> List { get; } = new List<HLanScanResultEntity>();
    }

    public class HLanScanCompletedEventArgs : EventArgs
    {
        public bool Cancelled { get; set; }
        public LanScanCompleteState State { get; set; } = LanScanCompleteState.Normal;
        public HLanScanResult Result { get; set; }
        public Action<object> Completion { get; set; }
        public bool IsConsoleCall { get; set; }

        public HLanScanCompletedEventArgs(bool isConsoleCall, Action<object> completion)
        {
            IsConsoleCall = isConsoleCall;
            Completion = completion;
        }
    }

    public class HLanScan
    {
        public delegate void LanScanCompletedEventHandler(object sender, HLanScanCompletedEventArgs e);

        public event LanScanCompletedEventHandler Completed;

        public void ScanAsync(HLanScanConfig config)
        {
            new Thread(() => Completed?.Invoke(this, Scan(config))) { IsBackground = true, Name = "HLanScan" }.Start();
        }

        public HLanScanCompletedEventArgs Scan(HLanScanConfig config)
        {
            var args = new HLanScanCompletedEventArgs(config.IsConsoleCall, config.Completion) { Result = new HLanScanResult() };
            try
            {
                HPortDefine ports = config.PortDefine ?? HPortDefine.Load();
                if (config.LanScanType == LanScanType.TcpParallel)
                {
                    var threads = config.TcpConnections.Select(c =>
                    {
                        var entity = new HLanScanResultEntity { Id = c.Uuid, Mac = c.Mac, Port = c.Port };
                        args.Result.List.Add(entity);
                        int port = int.TryParse(c.Port, out int p) ? p : ports.GetPort(c.Instrument);
                        var t = new Thread(() => Probe(c.Ip, port, config.TcpConnectTimeout, config.TcpReceiveTimeout, entity, c.Instrument));
                        t.Start();
                        return t;
                    }).ToList();
                    threads.ForEach(t => t.Join());
                }
                else
                {
                    foreach (string address in Settings_BrilavelCommunicationLib.Default.GetScanAddresses())
                    {
                        foreach (int port in ports.Ports.Select(p => p.Port).Distinct())
                        {
                            var entity = new HLanScanResultEntity { Id = Guid.NewGuid().ToString() };
                            if (Probe(address, port, config.ArpReceiveTimeout, Math.Max(config.ArpReceiveTimeout, 1000), entity, null))
                            {
                                args.Result.List.Add(entity);
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
                args.State = LanScanCompleteState.Error;
            }
            return args;
        }

        /// <summary>Asks the address for its identity and MAC address; fills the entity (IDN stays set on failure).</summary>
        private static bool Probe(string ip, int port, int connectTimeout, int receiveTimeout, HLanScanResultEntity entity, string instrument)
        {
            var client = new HTcpClient();
            try
            {
                entity.IDN = new IDN { IP = ip, Model = instrument ?? string.Empty, Mac = entity.Mac, Port = port.ToString() };
                if (client.Connect(ip, port, connectTimeout, receiveTimeout) != HTcpClient.EndStatus.Normal) return false;
                if (client.Query("*IDN?", out string idn) != HTcpClient.EndStatus.Normal) return false;
                if (client.Query(":SYST:MAC?", out string mac) != HTcpClient.EndStatus.Normal) return false;
                entity.IDN = new IDN(IDN.Type.LAN_LOCAL, idn, "\r\n") { IP = ip, Mac = mac, Port = port.ToString() };
                entity.Mac = mac;
                entity.Port = port.ToString();
                entity.IsSuccess = !string.IsNullOrEmpty(entity.IDN.Model);
                return entity.IsSuccess;
            }
            finally
            {
                client.Close();
            }
        }
    }
}
