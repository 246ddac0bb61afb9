/*
 * Defines the message one process sends another to say data sets were added to the data bank,
 * carrying the sender's and receiver's name and process id and the new headers' common headers.
 * The sender fields are set once, from the IIpcGuid in the constructor. The receiver fields stay
 * settable so the sender can address the message after building it.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids;
using BRILAVEL.GENNECT.One.Common.Model;

namespace BRILAVEL.GENNECT.One.Common.IpcCommunication.Messages
{
    /// <summary>A message a Dispatcher sends; it travels as one line of JSON (DataContract).</summary>
    public interface IIpcMessage
    {
        string SenderName { get; }
        int SenderProcessId { get; }
        string SenderGuid { get; }
        string ReceiverName { get; set; }
        int ReceiverProcessId { get; set; }
    }

    /// <summary>Tells the receiver that data sets (their common headers) were added to the data bank.</summary>
    [DataContract]
    public class IpcCommonHeaderMessage : IIpcMessage
    {
        public IpcCommonHeaderMessage(IIpcGuid sender, List<CommonHeader> commonHeaders)
        {
            // With a null sender, the sender fields keep their defaults: empty names and process
            // id 0.
            if (sender != null)
            {
                SenderName = sender.Name;
                SenderProcessId = sender.ProcessId;
                SenderGuid = sender.Guid;
            }
            // A null list becomes an empty one, so the common_headers member always holds a list
            // on a constructed message.
            CommonHeaders = commonHeaders ?? new List<CommonHeader>();
        }

        [DataMember(Name = "message_type", Order = 0)]
        public string MessageType
        {
            // The type tag is fixed, and Order 0 writes it first in the JSON line. The empty
            // private setter lets the member carry a setter without changing the value.
            get { return "common_header"; }
            private set { }
        }

        [DataMember(Name = "sender_name", Order = 1)] public string SenderName { get; private set; } = "";
        [DataMember(Name = "sender_process_id", Order = 2)] public int SenderProcessId { get; private set; }
        [DataMember(Name = "sender_guid", Order = 3)] public string SenderGuid { get; private set; } = "";
        [DataMember(Name = "receiver_name", Order = 4)] public string ReceiverName { get; set; } = "";
        [DataMember(Name = "receiver_process_id", Order = 5)] public int ReceiverProcessId { get; set; }
        [DataMember(Name = "common_headers", Order = 6)] public List<CommonHeader> CommonHeaders { get; private set; }
    }
}
