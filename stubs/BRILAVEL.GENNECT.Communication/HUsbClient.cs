// Stand-in for the instrument client library's USB client (BRILAVEL.GENNECT.Communication.HUsbClient):
// an instrument on a USB virtual COM port, talked to through the port's device file (a serial tty;
// on this machine a pseudo-terminal served by stubs/BT3554StandIn, where Mono's SerialPort fails on
// the modem-line ioctls).
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Threading.Tasks;

namespace BRILAVEL.GENNECT.Communication
{
    public class HUsbClient
    {
        private readonly string mCom;
        private readonly int mBaudRate;
        private FileStream mPort;
        private Task<int> mPending;
        private readonly byte[] mBuffer = new byte[256];
        private readonly Queue<byte> mReceived = new Queue<byte>();
        private int mTimeout = 1000;

        public HUsbClient(string com, int baudRate)
        {
            mCom = com;
            mBaudRate = baudRate;
        }

        /// <summary>Opens the port; false when it can't be opened.</summary>
        public bool Connect()
        {
            try
            {
                Close();
                mPort = new FileStream(mCom, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1);
                mReceived.Clear();
                mPending = null;
                return true;
            }
            catch (Exception)
            {
                mPort = null;
                return false;
            }
        }

        public void Close()
        {
            if (mPort == null) return;
            try { mPort.Close(); } catch (Exception) { }
            mPort = null;
        }

        /// <summary>Sends a command and reads one text reply up to the terminator (left out of the reply).</summary>
        public bool SendReceive(string command, out string response, string terminator = "\r\n", int retry = 1, object option = null, int timeout = 1000, bool trim = true)
        {
            response = "";
            for (int i = 0; i < Math.Max(1, retry); i++)
            {
                try
                {
                    Send(command, timeout);
                    List<byte> line = new List<byte>();
                    byte[] term = Encoding.ASCII.GetBytes(terminator);
                    while (!EndsWith(line, term)) line.Add(ReadByte());
                    response = Encoding.ASCII.GetString(line.ToArray(), 0, line.Count - term.Length);
                    if (trim) response = response.Trim();
                    return true;
                }
                catch (Exception)
                {
                    if (mPort == null) return false;
                }
            }
            return false;
        }

        /// <summary>Sends a command and reads a binary reply of the given size followed by the terminator.</summary>
        public bool SendReceive(string command, out List<byte> data, int size, string terminator, int retry, object option, int timeout)
        {
            data = new List<byte>();
            for (int i = 0; i < Math.Max(1, retry); i++)
            {
                try
                {
                    Send(command, timeout);
                    data.Clear();
                    while (data.Count < size) data.Add(ReadByte());
                    for (int t = 0; t < Encoding.ASCII.GetByteCount(terminator); t++) ReadByte();
                    return true;
                }
                catch (Exception)
                {
                    if (mPort == null) return false;
                }
            }
            return false;
        }

        private void Send(string command, int timeout)
        {
            if (mPort == null) throw new InvalidOperationException("Not connected: " + mCom);
            mTimeout = timeout;
            mReceived.Clear();
            byte[] bytes = Encoding.ASCII.GetBytes(command);
            mPort.Write(bytes, 0, bytes.Length);
            mPort.Flush();
        }

        private byte ReadByte()
        {
            while (mReceived.Count == 0)
            {
                if (mPending == null) mPending = mPort.ReadAsync(mBuffer, 0, mBuffer.Length);
                if (!mPending.Wait(mTimeout)) { Close(); throw new TimeoutException(); }
                int n = mPending.Result;
                mPending = null;
                if (n <= 0) throw new EndOfStreamException();
                for (int i = 0; i < n; i++) mReceived.Enqueue(mBuffer[i]);
            }
            return mReceived.Dequeue();
        }

        private static bool EndsWith(List<byte> line, byte[] term)
        {
            if (line.Count < term.Length) return false;
            for (int i = 0; i < term.Length; i++)
                if (line[line.Count - term.Length + i] != term[i]) return false;
            return true;
        }
    }
}
