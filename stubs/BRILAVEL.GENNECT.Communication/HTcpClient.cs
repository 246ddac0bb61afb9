// Stand-in for the instrument client library's TCP client (BRILAVEL.GENNECT.Communication.HTcpClient):
// one text command per line to an instrument, one reply line back.
using System;
using System.IO;
using System.Net.Sockets;
using System.Text;

namespace BRILAVEL.GENNECT.Communication
{
    public class HTcpClient
    {
        /// <summary>Result of a connection or a query (Normal and SUCCESSFULL are the same state).</summary>
        public enum EndStatus
        {
            Normal = 0,
            SUCCESSFULL = Normal,
            ConnectError,
            Timeout,
            ReceiveError,
        }

        private TcpClient mClient;
        private StreamReader mReader;
        private StreamWriter mWriter;

        public bool IsConnected => mClient != null && mClient.Connected;

        public EndStatus Connect(string ip, int port, int connectTimeout, int receiveTimeout)
        {
            Close();
            try
            {
                mClient = new TcpClient();
                if (!mClient.ConnectAsync(ip, port).Wait(connectTimeout <= 0 ? 1000 : connectTimeout) || !mClient.Connected)
                {
                    Close();
                    return EndStatus.Timeout;
                }
                mClient.ReceiveTimeout = receiveTimeout <= 0 ? 3000 : receiveTimeout;
                NetworkStream stream = mClient.GetStream();
                mReader = new StreamReader(stream, Encoding.ASCII);
                mWriter = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\n", AutoFlush = true };
                return EndStatus.Normal;
            }
            catch (Exception)
            {
                Close();
                return EndStatus.ConnectError;
            }
        }

        public EndStatus Query(string command, out string reply)
        {
            reply = null;
            if (!IsConnected) return EndStatus.ConnectError;
            try
            {
                mWriter.WriteLine(command);
                reply = mReader.ReadLine();
                return reply == null ? EndStatus.ReceiveError : EndStatus.Normal;
            }
            catch (IOException)
            {
                return EndStatus.Timeout;
            }
            catch (Exception)
            {
                return EndStatus.ReceiveError;
            }
        }

        public void Close()
        {
            try { mClient?.Close(); } catch { }
            mClient = null;
            mReader = null;
            mWriter = null;
        }
    }
}
