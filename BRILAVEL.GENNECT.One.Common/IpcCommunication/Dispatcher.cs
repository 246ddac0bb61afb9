/*
 * SendMessage and Start can be called in either order. Messages wait in a BlockingCollection until
 * the single worker thread takes them and sends them one at a time in arrival order. The worker
 * opens a fresh loopback connection for each message. Receiver identity is stamped on each message
 * in SendMessage, so the worker only serialises and writes.
 */
using System;
using System.Collections.Concurrent;
using System.Configuration;
using System.Diagnostics;
using System.Net;
using System.Net.Sockets;
using System.Runtime.Serialization.Json;
using System.Text;
using System.Threading;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids;
using BRILAVEL.GENNECT.One.Common.IpcCommunication.Messages;

namespace BRILAVEL.GENNECT.One.Common.IpcCommunication.Dispatchers
{
    /// <summary>
    /// Relays this program's messages to the receiver program on this machine.
    /// Transport: TCP to 127.0.0.1 on the port of appSetting "GennectIpcPort", else environment
    /// variable GENNECT_IPC_PORT, else 47800. Each message is one UTF-8 line of JSON (the message's
    /// DataContract), addressed by receiver_name / receiver_process_id. Messages queue until Start;
    /// a message the receiver does not take after a few tries is dropped (traced).
    /// </summary>
    public class Dispatcher
    {
        private const int DefaultPort = 47800;
        /// <summary>
        /// Total attempts per message, including the first. With two 500 ms waits, a failing
        /// message is given up after about a second plus connect time.
        /// </summary>
        private const int Tries = 3;

        private readonly string mAppName;
        private readonly IpcGuidReceiver mReceiver;
        private readonly int mPort;
        private readonly BlockingCollection<IIpcMessage> mQueue = new BlockingCollection<IIpcMessage>();
        private Thread mWorker;

        public Dispatcher(string appName, IpcGuidReceiver receiver)
        {
            // Null becomes empty, so the thread name and the trace text are not built from null.
            mAppName = appName ?? "";
            mReceiver = receiver;
            mPort = GetPort();
        }

        private static int GetPort()
        {
            string text = null;
            // An unreadable configuration file counts as no setting, so the environment variable
            // is tried next.
            try { text = ConfigurationManager.AppSettings["GennectIpcPort"]; } catch (ConfigurationErrorsException) { }
            if (string.IsNullOrEmpty(text)) text = Environment.GetEnvironmentVariable("GENNECT_IPC_PORT");
            int port;
            // Anything unparsable or outside 1..65535 selects 47800; "0" and "70000" both give the
            // default.
            return int.TryParse(text, out port) && port > 0 && port < 65536 ? port : DefaultPort;
        }

        /// <summary>Starts relaying queued and later messages.</summary>
        public void Start()
        {
            // A second call returns at once, keeping a single worker.
            if (mWorker != null) return;
            // As a background thread it does not keep the process alive at exit, and messages
            // still queued at that point are not sent.
            mWorker = new Thread(Run) { IsBackground = true, Name = "IpcDispatcher:" + mAppName };
            mWorker.Start();
        }

        /// <summary>Queues a message for the receiver.</summary>
        public void SendMessage(IIpcMessage message)
        {
            if (message == null) return;
            // With no receiver, the message keeps whatever receiver fields it already has.
            if (mReceiver != null)
            {
                message.ReceiverName = mReceiver.Name;
                message.ReceiverProcessId = mReceiver.ProcessId;
            }
            // Add does not wait for sending; messages accumulate until Start runs the worker.
            mQueue.Add(message);
        }

        private void Run()
        {
            // Blocks while the queue is empty and resumes as each message arrives.
            foreach (IIpcMessage message in mQueue.GetConsumingEnumerable())
            {
                // Serialised once, outside the retry loop, so every attempt sends the same bytes.
                byte[] line = Encoding.UTF8.GetBytes(Serialize(message) + "\n");
                for (int i = 1; ; i++)
                {
                    try
                    {
                        // Each attempt uses its own connection, and disposing it closes the socket
                        // after the line is written.
                        using (var client = new TcpClient())
                        {
                            client.Connect(IPAddress.Loopback, mPort);
                            NetworkStream stream = client.GetStream();
                            stream.Write(line, 0, line.Length);
                            stream.Flush();
                        }
                        break;
                    }
                    catch (SocketException ex)
                    {
                        // After the third failed attempt the message is traced and dropped, and
                        // the worker moves on to the next one.
                        if (i >= Tries)
                        {
                            Trace.WriteLine(string.Format("IPC message from {0} dropped: {1}", mAppName, ex.Message));
                            break;
                        }
                        Thread.Sleep(500);
                    }
                }
            }
        }

        private static string Serialize(IIpcMessage message)
        {
            using (var ms = new System.IO.MemoryStream())
            {
                // The serializer is built for the runtime type, so the concrete message's own
                // DataContract members are written.
                new DataContractJsonSerializer(message.GetType()).WriteObject(ms, message);
                return Encoding.UTF8.GetString(ms.ToArray());
            }
        }
    }
}
