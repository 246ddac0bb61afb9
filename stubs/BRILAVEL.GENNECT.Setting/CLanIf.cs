// Stand-in for BRILAVEL.GENNECT.Setting's communication interface (IComm) and its LAN implementation
// (CLanIf): a TCP connection to an instrument at IpAddr:PortNo. Only the members 022's CommManager uses.
using System;
using System.Net.Sockets;

namespace BRILAVEL.GENNECT.Setting
{
    public interface IComm
    {
        /// <summary>Connects; timeout in seconds (also the receive timeout).</summary>
        bool Open(int timeout);
        bool Close();
        /// <summary>Sends the first len bytes of data; returns the bytes sent, -1 on an error.</summary>
        int SendData(byte[] data, int len);
        /// <summary>Receives up to len bytes into data from its start; returns the bytes read, -1 on an error,
        /// a timeout or a connection closed by the instrument.</summary>
        int RecieveData(ref byte[] data, int len);
    }

    public class CLanIf : IComm
    {
        private TcpClient mClient;
        private NetworkStream mStream;

        public string IpAddr { get; set; }
        public int PortNo { get; set; }

        public string GetOptionString(string name)
        {
            switch (name)
            {
                case "TYPE": return "LAN";
                case "IP": return IpAddr;
                case "PORT": return PortNo.ToString();
            }
            return "";
        }

        public bool Open(int timeout)
        {
            Close();
            int ms = (timeout <= 0 ? 10 : timeout) * 1000;
            try
            {
                mClient = new TcpClient();
                if (!mClient.ConnectAsync(IpAddr, PortNo).Wait(ms) || !mClient.Connected)
                {
                    Close();
                    return false;
                }
                mClient.NoDelay = true;
                mClient.ReceiveTimeout = ms;
                mClient.SendTimeout = ms;
                mStream = mClient.GetStream();
                return true;
            }
            catch (Exception)
            {
                Close();
                return false;
            }
        }

        public bool Close()
        {
            if (mClient == null)
            {
                return false;
            }
            mStream?.Dispose();
            mClient.Close();
            mStream = null;
            mClient = null;
            return true;
        }

        public int SendData(byte[] data, int len)
        {
            if (mStream == null)
            {
                return -1;
            }
            try
            {
                mStream.Write(data, 0, len);
                return len;
            }
            catch (Exception)
            {
                return -1;
            }
        }

        public int RecieveData(ref byte[] data, int len)
        {
            if (mStream == null)
            {
                return -1;
            }
            try
            {
                int n = mStream.Read(data, 0, Math.Min(len, data.Length));
                return n > 0 ? n : -1;
            }
            catch (Exception)
            {
                return -1;
            }
        }
    }
}
