// Stand-in for the instrument client library's channel query (BRILAVEL.GENNECT.Communication.ChannelSelection):
// asks each instrument for its channel list.
using System;
using System.Collections.Generic;
using System.Threading;

namespace BRILAVEL.GENNECT.Communication
{
    public class ChannelCompletedEventArgs : EventArgs
    {
        /// <summary>"model#serial" to channel id -> channel name.</summary>
        public Dictionary<string, Dictionary<string, string>> InstrumentChannels { get; }

        public ChannelCompletedEventArgs(Dictionary<string, Dictionary<string, string>> instrumentChannels)
        {
            InstrumentChannels = instrumentChannels;
        }
    }

    public class ChannelSelection
    {
        public delegate void GetAllChannelCompletedEventHandler(object sender, ChannelCompletedEventArgs arg);

        public event GetAllChannelCompletedEventHandler GetAllChannelCompleted;

        public void Start(ProductList products, int connectTimeout, int receiveTimeout)
        {
            new Thread(() =>
            {
                var result = new Dictionary<string, Dictionary<string, string>>();
                foreach (ProductBase product in products.Products)
                {
                    product.StartupCommnication(connectTimeout, receiveTimeout, LoggingConst.MeasurementValueType.Format);
                    if (product.EndStatus == HTcpClient.EndStatus.Normal)
                    {
                        result[product.Key] = product.GetChannels();
                    }
                    product.Close();
                }
                GetAllChannelCompleted?.Invoke(this, new ChannelCompletedEventArgs(result));
            }) { IsBackground = true }.Start();
        }
    }
}
