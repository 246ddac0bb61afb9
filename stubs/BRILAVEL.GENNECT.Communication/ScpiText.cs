// Stand-in for the instrument client library's text helpers (BRILAVEL.GENNECT.CommunicationLib):
// the reply formats of the LAN instruments' text commands.
using System.Collections.Generic;

namespace BRILAVEL.GENNECT.CommunicationLib
{
    public static class ScpiText
    {
        /// <summary>":CHAN:LIST?" reply "CH1,Voltage;CH2,Temperature" to id -> name.</summary>
        public static Dictionary<string, string> ParseChannelList(string reply)
        {
            var channels = new Dictionary<string, string>();
            if (string.IsNullOrEmpty(reply)) return channels;
            foreach (string item in reply.Split(';'))
            {
                string[] pair = item.Split(new[] { ',' }, 2);
                if (pair[0].Trim().Length == 0) continue;
                channels[pair[0].Trim()] = pair.Length > 1 ? pair[1].Trim() : pair[0].Trim();
            }
            return channels;
        }

        /// <summary>":MEAS?" reply "+1.2345E+01" to mantissa "+1.2345" and exponent "+01" (exponent "" when none).</summary>
        public static void SplitValue(string reply, out string mantissa, out string exp)
        {
            int e = reply.ToUpperInvariant().IndexOf('E');
            mantissa = e < 0 ? reply : reply.Substring(0, e);
            exp = e < 0 ? string.Empty : reply.Substring(e + 1);
        }
    }
}
