// Stand-in for the instrument client library's USB client (BRILAVEL.GENNECT.Communication.HUsbClient):
// an instrument on a USB virtual COM port, talked to over a real serial port (System.IO.Ports) -
// on this machine a pseudo-terminal served by stubs/BT3554StandIn.
using System;
using System.Collections.Generic;
using System.IO.Ports;
using System.Text;

namespace BRILAVEL.GENNECT.Communication
{
    public class HUsbClient
    {
        private readonly string mCom;
        private readonly int mBaudRate;
        private SerialPort mPort;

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
                mPort = new SerialPort(mCom, mBaudRate > 0 ? mBaudRate : 9600, Parity.None, 8, StopBits.One);
                mPort.Encoding = Encoding.ASCII;
                mPort.Open();
                mPort.DiscardInBuffer();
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
            mPort.ReadTimeout = timeout;
            mPort.WriteTimeout = timeout;
            mPort.DiscardInBuffer();
            byte[] bytes = Encoding.ASCII.GetBytes(command);
            mPort.Write(bytes, 0, bytes.Length);
        }

        private byte ReadByte()
        {
            int b = mPort.ReadByte();
            if (b < 0) throw new TimeoutException();
            return (byte)b;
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
