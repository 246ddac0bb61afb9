// Stand-in for the instrument client library's products (BRILAVEL.GENNECT.Communication.ProductList,
// ProductBase, ProductFactory, ConnectionLan): one instrument on the LAN and the commands sent to it.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using BRILAVEL.GENNECT.CommunicationLib;

namespace BRILAVEL.GENNECT.Communication
{
    public class ConnectionLan
    {
        public string Ip { get; set; }
        public string Port { get; set; }
        public string Uuid { get; set; }
        public string Mac { get; set; }
        public string Instrument { get; set; }

        public ConnectionLan(string ip, string port, string uuid, string mac, string instrument, bool isConnectionCheck)
        {
            Ip = ip;
            Port = port;
            Uuid = uuid;
            Mac = mac;
            Instrument = instrument;
        }

        /// <summary>The port given, or the port the port definition names for the instrument.</summary>
        public int GetPortNumber()
        {
            if (int.TryParse(Port, out int port)) return port;
            return HPortDefine.Load().GetPort(Instrument);
        }
    }

    public class ProductBase
    {
        private readonly HTcpClient mClient = new HTcpClient();
        private readonly Dictionary<string, string> mUnits = new Dictionary<string, string>();

        public string Model { get; }
        public string Serial { get; }
        public string Version { get; }
        public ConnectionLan Connection { get; }
        public Dictionary<string, object> CommonConfiguration { get; }
        public HTcpClient.EndStatus EndStatus { get; private set; } = HTcpClient.EndStatus.Normal;

        public ProductBase(string company, string model, string serial, string version, ConnectionLan connection, Dictionary<string, object> commonConfiguration)
        {
            Model = model;
            Serial = serial;
            Version = version;
            Connection = connection;
            CommonConfiguration = commonConfiguration ?? new Dictionary<string, object>();
        }

        public string Key => string.Format("{0}#{1}", Model, Serial);

        public void StartupCommnication()
        {
            StartupCommnication(1000, 3000, LoggingConst.MeasurementValueType.Format);
        }

        public void StartupCommnication(int connectTimeout, int receiveTimeout, LoggingConst.MeasurementValueType valueType)
        {
            EndStatus = Connection == null ? HTcpClient.EndStatus.ConnectError
                : mClient.Connect(Connection.Ip, Connection.GetPortNumber(), connectTimeout, receiveTimeout);
        }

        public string Query(string command)
        {
            EndStatus = mClient.Query(command, out string reply);
            return EndStatus == HTcpClient.EndStatus.Normal ? reply : null;
        }

        public string GetIdn()
        {
            return Query("*IDN?");
        }

        /// <summary>Channels of the instrument, id to name.</summary>
        public Dictionary<string, string> GetChannels()
        {
            return ScpiText.ParseChannelList(Query(":CHAN:LIST?"));
        }

        public void PrepareGetUnit(string channel)
        {
            string unit = Query(":UNIT? " + channel);
            if (unit != null) mUnits[channel] = unit;
        }

        public string GetDefaultUnit_Monitoring(string channel)
        {
            return mUnits.TryGetValue(channel, out string unit) ? unit : string.Empty;
        }

        /// <summary>One measured value of each channel, in the form the monitoring code reads.</summary>
        public List<Dictionary<string, object>> Measure(IEnumerable<string> channels, DateTime time)
        {
            var list = new List<Dictionary<string, object>>();
            foreach (string ch in channels)
            {
                if (!mUnits.ContainsKey(ch)) PrepareGetUnit(ch);
                string reply = Query(":MEAS? " + ch);
                if (reply == null) continue;
                ScpiText.SplitValue(reply, out string mantissa, out string exp);
                list.Add(new Dictionary<string, object>
                {
                    { "sensor", new Dictionary<string, string> { { "model", Model }, { "serial", Serial }, { "ch", ch } } },
                    { "datetime", time.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) },
                    { "value", reply },
                    { "exp", exp },
                    { "unit", GetDefaultUnit_Monitoring(ch) },
                    { "si", string.Empty },
                });
            }
            return list;
        }

        public void Close()
        {
            mClient.Close();
        }
    }

    public static class ProductFactory
    {
        public static ProductBase Create(string company, string model, string serial, string version, ConnectionLan connection, Dictionary<string, object> commonConfiguration)
        {
            return new ProductBase(company, model, serial, version, connection, commonConfiguration);
        }
    }

    public class ProductList
    {
        public List<ProductBase> Products { get; } = new List<ProductBase>();

        public void AddProduct(string company, string model, string serial, string version, ConnectionLan connection, Dictionary<string, object> commonConfiguration)
        {
            Products.Add(ProductFactory.Create(company, model, serial, version, connection, commonConfiguration));
        }

        public void Close()
        {
            foreach (ProductBase product in Products) product.Close();
        }

        /// <summary>The selected channels of a product (commonConfiguration "channels": id to name).</summary>
        internal static List<string> GetChannelIds(ProductBase product)
        {
            object channels;
            if (!product.CommonConfiguration.TryGetValue("channels", out channels) || channels == null) return new List<string>();
            if (channels is Dictionary<string, string> s) return s.Keys.ToList();
            if (channels is Dictionary<string, object> o) return o.Keys.ToList();
            return new List<string>();
        }
    }
}
