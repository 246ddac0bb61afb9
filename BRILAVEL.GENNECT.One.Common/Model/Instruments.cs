/*
 * Describes the instruments the suite reaches and the functions that use them. EInstInterface
 * gives each interface several spellings that share one value. The LAN connection states work the
 * same way. Every interface class carries identity fields, with subclasses adding the address for
 * USB, RS-232C, LAN, GPIB or Bluetooth. LanInterface adds network details, capability flags and
 * runtime-only lists and objects, which are not written as DataMembers. FunctionalityType lists
 * the functions that FunctionDefines maps to instruments.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.Serialization;

namespace BRILAVEL.GENNECT.One.Common.Model
{
    /// <summary>Interface an instrument is reached through (several spellings in use).</summary>
    public enum EInstInterface
    {
        /// <summary>
        /// All is 0 and the real interfaces are 1 to 5.
        /// </summary>
        All = 0,
        USB = 1,
        /// <summary>
        /// Each alias has the same number as its main name, so Usb == USB, and a dictionary keyed
        /// by this enum holds one entry for both.
        /// </summary>
        Usb = USB,
        RS232C = 2,
        Rs = RS232C,
        LAN = 3,
        Lan = LAN,
        /// <summary>
        /// eLan and LanRepo are also LAN, so code cannot tell them apart from a plain LAN value.
        /// </summary>
        eLan = LAN,
        LanRepo = LAN,
        BLUETOOTH = 4,
        Bt = BLUETOOTH,
        GPIB = 5,
        Gpib = GPIB,
    }

    /// <summary>State of a LAN instrument's connection.</summary>
    public enum ELanReadyState
    {
        Generated,
        Unchecked,
        Discovered,
        Connected,
        /// <summary>
        /// Both aliases equal Connected (3), so ready_ng, which follows them, is 4.
        /// </summary>
        ConnectSuccessful = Connected,
        ready_ok = Connected,
        ready_ng,
    }

    /// <summary>An instrument on some interface.</summary>
    public interface IInstInterface
    {
        string Uuid { get; set; }
        string Instrument { get; set; }
        string Serial { get; set; }
    }

    /// <summary>Fields every instrument interface has.</summary>
    [DataContract]
    public abstract class InstInterfaceBase : IInstInterface
    {
        /// <summary>
        /// Each constructed instance starts with a new GUID.
        /// </summary>
        [DataMember(Name = "uuid")] public string Uuid { get; set; } = Guid.NewGuid().ToString();
        [DataMember(Name = "instrument")] public string Instrument { get; set; } = "";
        [DataMember(Name = "serial")] public string Serial { get; set; } = "";
        [DataMember(Name = "vendor")] public string Vendor { get; set; } = "";
        [DataMember(Name = "version")] public string Version { get; set; } = "";
        [DataMember(Name = "checked")] public bool IsChecked { get; set; }
        /// <summary>
        /// Instruments start enabled, but unchecked and not ready.
        /// </summary>
        [DataMember(Name = "enabled")] public bool Enabled { get; set; } = true;
        [DataMember(Name = "ready")] public bool Ready { get; set; }
    }

    /// <summary>An instrument on the LAN.</summary>
    [DataContract]
    public class LanInterface : InstInterfaceBase
    {
        [DataMember(Name = "ip")] public string Ip { get; set; } = "";
        [DataMember(Name = "port")] public string Port { get; set; } = "";
        [DataMember(Name = "mac")] public string Mac { get; set; } = "";
        [DataMember(Name = "instrument_port")] public string InstrumentPort { get; set; } = "";
        [DataMember(Name = "icon")] public string Icon { get; set; } = "";
        [DataMember(Name = "ready_state")] public ELanReadyState ReadyState { get; set; } = ELanReadyState.Generated;
        [DataMember(Name = "manual_tcp")] public bool IsManualTcp { get; set; }
        [DataMember(Name = "ftp_file_on")] public bool IsFtpFileOn { get; set; }
        [DataMember(Name = "ftp_file_supported")] public bool IsFtpFileSupported { get; set; }
        [DataMember(Name = "remote_control_supported")] public bool IsRemoteControlSupported { get; set; }
        /// <summary>
        /// These lists have no DataMember, so they are not written to or read from JSON.
        /// </summary>
        public List<string> PluginCandidateList { get; set; } = new List<string>();
        public List<Icon> IconCandidateList { get; set; } = new List<Icon>();

        [OnDeserialized]
        private void OnDeserialized(StreamingContext context)
        {
            // A read instance gets fresh empty lists here, so the lists are not null after
            // reading.
            PluginCandidateList = new List<string>();
            IconCandidateList = new List<Icon>();
        }
        /// <summary>
        /// These runtime objects are also not serialized.
        /// </summary>
        public object ReadyObj { get; set; }
        public object IconObj { get; set; }

        /// <summary>True while the instrument port is the instrument's own (its model name).</summary>
        public bool IsDefaultPort
        {
            // An empty port, or a port equal to the model name, counts as default: port "LR8450"
            // with Instrument "LR8450" gives true.
            get { return string.IsNullOrEmpty(InstrumentPort) || InstrumentPort == Instrument; }
        }

        /// <summary>"model_serial" of the instrument; empty until both are known.</summary>
        public string InstrumentId
        {
            // For example, Instrument "LR8450" and Serial "123" give "LR8450_123". If either is
            // empty the result is "".
            get { return string.IsNullOrEmpty(Instrument) || string.IsNullOrEmpty(Serial) ? "" : Instrument + "_" + Serial; }
        }

        /// <summary>True while no instrument has been found at this entry.</summary>
        public bool IsEmpty
        {
            // Only the IP and the model are checked; the serial does not matter.
            get { return string.IsNullOrEmpty(Ip) && string.IsNullOrEmpty(Instrument); }
        }
    }

    [DataContract]
    public class UsbInterface : InstInterfaceBase
    {
        [DataMember(Name = "com")] public string Com { get; set; } = "";
    }

    [DataContract]
    public class RsInterface : InstInterfaceBase
    {
        [DataMember(Name = "com")] public string Com { get; set; } = "";
        /// <summary>
        /// BaudRate is 0 until it is set.
        /// </summary>
        [DataMember(Name = "baud_rate")] public int BaudRate { get; set; }
    }

    [DataContract]
    public class GpibInterface : InstInterfaceBase
    {
        /// <summary>
        /// The GPIB address is a number, while the Bluetooth address below is text.
        /// </summary>
        [DataMember(Name = "address")] public int Address { get; set; }
    }

    [DataContract]
    public class BtInterface : InstInterfaceBase
    {
        [DataMember(Name = "address")] public string Address { get; set; } = "";
    }

    /// <summary>Functions of the suite that use instruments.</summary>
    public enum FunctionalityType
    {
        /// <summary>
        /// The nine values, 0 to 8, are the keys that both defines in FunctionDefines fill for
        /// every function.
        /// </summary>
        Input,
        LAN,
        Measurement,
        Monitor,
        InstantaneousMonitoring,
        LongTimeMonitoring,
        Dashboard,
        FileReader,
        RemoteControl,
    }
}
