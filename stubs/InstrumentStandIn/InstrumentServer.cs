// Stand-in for a LAN measuring instrument (a data logger that the monitoring talks to over TCP).
// It listens on 127.0.0.1 and answers one line per command:
//   *IDN?          -> vendor,model,serial,version
//   :SYST:MAC?     -> its MAC address
//   :CHAN:LIST?    -> id,name;id,name...
//   :UNIT? <ch>    -> the channel's unit
//   :MEAS? <ch>    -> the channel's present value (a slow sine wave around the channel's level)
//   :STOP          -> OK (values stay at the last one measured)
// Anything else   -> ERR
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace InstrumentStandIn
{
    public class InstrumentServer
    {
        public class Channel
        {
            public string Id;
            public string Name;
            public string Unit;
            public double Level;
        }

        private readonly TcpListener mListener;
        private readonly DateTime mStart = DateTime.Now;
        private DateTime? mStopped;

        public string Model { get; }
        public string Serial { get; }
        public string Mac { get; }
        public List<Channel> Channels { get; }
        public int Port => ((IPEndPoint)mListener.LocalEndpoint).Port;

        /// <param name="channels">"id:name:unit:level,..." e.g. "CH1:Voltage:V:1.5,CH2:Temperature:degC:25"</param>
        public InstrumentServer(string model, string serial, string channels, int port)
        {
            Model = model;
            Serial = serial;
            // A real instrument reports its fixed hardware address. Here the last three groups are
            // the first three bytes of the serial's hash code, written as two hex digits each.
            Mac = "02-00-00-" + string.Join("-", BitConverter.GetBytes(serial.GetHashCode()).Take(3).Select(b => b.ToString("X2")));
            Channels = channels.Split(',').Select(c => c.Split(':')).Select(f => new Channel
            {
                Id = f[0],
                Name = f.Length > 1 ? f[1] : f[0],
                Unit = f.Length > 2 ? f[2] : "V",
                Level = f.Length > 3 ? double.Parse(f[3], CultureInfo.InvariantCulture) : 1.0,
            }).ToList();
            mListener = new TcpListener(IPAddress.Loopback, port);
        }

        public void Start()
        {
            mListener.Start();
            new Thread(Accept) { IsBackground = true }.Start();
        }

        public void Stop()
        {
            mListener.Stop();
        }

        private void Accept()
        {
            try
            {
                while (true)
                {
                    TcpClient client = mListener.AcceptTcpClient();
                    new Thread(() => Serve(client)) { IsBackground = true }.Start();
                }
            }
            catch (SocketException) { }
            catch (ObjectDisposedException) { }
        }

        private void Serve(TcpClient client)
        {
            using (client)
            {
                try
                {
                    var stream = client.GetStream();
                    var reader = new StreamReader(stream, Encoding.ASCII);
                    var writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\n", AutoFlush = true };
                    string line;
                    while ((line = reader.ReadLine()) != null)
                    {
                        writer.WriteLine(Answer(line.Trim()));
                    }
                }
                catch (IOException) { }
            }
        }

        public string Answer(string command)
        {
            string[] parts = command.Split(new[] { ' ' }, 2);
            string head = parts[0].ToUpperInvariant();
            Channel ch = parts.Length > 1 ? Channels.FirstOrDefault(c => c.Id == parts[1].Trim()) : null;
            switch (head)
            {
                case "*IDN?": return string.Format("BRILAVEL,{0},{1},V1.00", Model, Serial);
                case ":SYST:MAC?": return Mac;
                case ":CHAN:LIST?": return string.Join(";", Channels.Select(c => c.Id + "," + c.Name));
                case ":UNIT?": return ch == null ? "ERR" : ch.Unit;
                case ":MEAS?": return ch == null ? "ERR" : Value(ch).ToString("+0.0000E+00;-0.0000E+00", CultureInfo.InvariantCulture);
                case ":STOP": mStopped = mStopped ?? DateTime.Now; return "OK";
                default: return "ERR";
            }
        }

        /// <summary>
        /// A real instrument returns what its inputs measure, but here the value is computed. t is
        /// the seconds since start, frozen at the first :STOP, and the value swings 10% around
        /// Level once a minute: Level 1.5 gives 1.65 at t = 15 s and 1.35 at t = 45 s.
        /// </summary>
        private double Value(Channel ch)
        {
            double t = ((mStopped ?? DateTime.Now) - mStart).TotalSeconds;
            return ch.Level * (1.0 + 0.1 * Math.Sin(2 * Math.PI * t / 60.0));
        }
    }

    public static class Program
    {
        /// <summary>InstrumentStandIn [port] [model] [serial] [channels]; defaults 8802 LR8450 250101001 CH1:Voltage:V:1.5,CH2:Temperature:degC:25</summary>
        public static void Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : 8802;
            var server = new InstrumentServer(args.Length > 1 ? args[1] : "LR8450", args.Length > 2 ? args[2] : "250101001",
                                              args.Length > 3 ? args[3] : "CH1:Voltage:V:1.5,CH2:Temperature:degC:25", port);
            server.Start();
            Console.WriteLine("Instrument stand-in {0} {1} on 127.0.0.1:{2}", server.Model, server.Serial, server.Port);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
