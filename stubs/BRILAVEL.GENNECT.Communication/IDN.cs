// Stand-in for the instrument client library's identity (BRILAVEL.GENNECT.Communication.IDN): the
// "*IDN?" reply "vendor,model,serial,version" of an instrument and where it was found.
using System;

namespace BRILAVEL.GENNECT.Communication
{
    public class IDN
    {
        public enum Type
        {
            LAN_LOCAL,
            Battery,
            MODEL_SERIAL,
        }

        public string Busy { get; set; }
        public string Mac { get; set; }
        public string IP { get; set; }
        public string Model { get; set; }
        public string Serial { get; set; }
        public string Port { get; set; }
        public string Version { get; set; }
        public string Vendor { get; set; }
        public string Reserved { get; set; }
        public string Comment { get; set; }

        public IDN()
        {
        }

        /// <summary>Reads an "*IDN?" reply ending with the given terminator.</summary>
        public IDN(Type type, string reply, string terminator)
        {
            string text = reply ?? string.Empty;
            if (!string.IsNullOrEmpty(terminator) && text.EndsWith(terminator)) text = text.Substring(0, text.Length - terminator.Length);
            string[] fields = text.Trim().Split(',');
            if (fields.Length < 4) throw new FormatException("Not an identity reply: " + reply);
            Vendor = fields[0].Trim();
            Model = fields[1].Trim();
            Serial = fields[2].Trim();
            Version = fields[3].Trim();
        }
    }
}
