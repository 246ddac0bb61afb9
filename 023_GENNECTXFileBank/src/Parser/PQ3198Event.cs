/*
 * Reads an event timestamp from the first 64 bytes of a PQ3198 event file and exposes it through
 * EventTime as UTC, while Parse returns the base header unchanged. PQ3198Folder reads EventTime
 * after Parse to find the newest event.
 */
using System;
using System.IO;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    public class PQ3198Event : Parser
    {
        private FileStream fs = null;
        private double eventTime;
        /// <summary>
        /// Seconds between the two epochs in the code, 315532800, added so a count from the later
        /// epoch becomes a Unix time.
        /// </summary>
        private double TIME_BASE = (DateTime.Parse("1980/01/01 00:00:00") - DateTime.Parse("1970/01/01 00:00:00")).TotalSeconds;

        public DateTime EventTime { get {  return UNIX_EPOC.AddSeconds(this.eventTime); } }
        public static DateTime UNIX_EPOC = new DateTime(1970, 1, 1, 0, 0, 0, 0, System.DateTimeKind.Utc);

        public PQ3198Event(string file, string serial, string model) : base(file, serial, model) { }

        public override CommonHeader Parse()
        {
            CommonHeader commonHeader = base.Parse();

            if (!File.Exists(filePath)) {
                return commonHeader;
            }

            using (this.fs = new FileStream(filePath, FileMode.Open, FileAccess.Read))
            {
                //64Byteを確保する
                byte[] fileHeaderBin = new byte[64];
                fs.Read(fileHeaderBin, 0, 64);
                getEventTime(fileHeaderBin);
            }

            return commonHeader;
        }
        private void getEventTime(byte[] bufByte)
        {
            // Bytes 12 to 15 are stored most significant first; reversing them puts the lowest
            // byte at index 0, so 00 00 01 00 gives 256.
            byte[] evTime = new byte[4] { bufByte[15], bufByte[14], bufByte[13], bufByte[12] };
            this.eventTime = this.TIME_BASE + this.convertByteArrayToUint(evTime);
        }
        private uint convertByteArrayToUint(byte[] byteArray)
        {
            uint times = 1;
            uint num = 0;
            for (int index = 0; index < byteArray.Length; ++index)
            {
                // Convert.ToString drops leading zeros, so the length check skips missing high
                // bits while times still doubles; byte 5 gives "101" and adds 1 + 4.
                string bit = Convert.ToString(byteArray[index], 2);
                for (int index2 = 0; index2 < 8; ++index2)
                {
                    if ((bit.Length - 1) >= index2)
                    {
                        num += (uint.Parse(bit.Substring(bit.Length - 1 - index2, 1))) * times;
                    }
                    times = times * 2;
                }
            }
            return num;
        }
    }
}
