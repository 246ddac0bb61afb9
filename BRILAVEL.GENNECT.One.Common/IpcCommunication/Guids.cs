using System;
using System.Diagnostics;

namespace BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids
{
    /// <summary>Identity of a program taking part in IPC.</summary>
    public interface IIpcGuid
    {
        string Name { get; }
        int ProcessId { get; }
        string Guid { get; }
    }

    /// <summary>The program that receives messages ("GennectOne" and its process id from "GennectGuid::id").</summary>
    public class IpcGuidReceiver : IIpcGuid
    {
        public IpcGuidReceiver(int processId, string name)
        {
            ProcessId = processId;
            Name = name ?? "";
            Guid = Name + "::" + processId;
        }

        public string Name { get; private set; }
        public int ProcessId { get; private set; }
        public string Guid { get; private set; }
    }

    /// <summary>This program as the sender of messages.</summary>
    public class IpcGuidDispatcher : IIpcGuid
    {
        public IpcGuidDispatcher(string name)
        {
            Name = name ?? "";
            using (Process self = Process.GetCurrentProcess()) ProcessId = self.Id;
            Guid = System.Guid.NewGuid().ToString();
        }

        public string Name { get; private set; }
        public int ProcessId { get; private set; }
        public string Guid { get; private set; }
    }
}
