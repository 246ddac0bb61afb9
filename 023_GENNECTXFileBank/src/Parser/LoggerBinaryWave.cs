/*
 * Reads the measurement time span from a binary logger file's header blocks and writes it into the
 * common header. The file is read in 512-byte ASCII blocks whose fields sit in fixed 12-character
 * slots. The main header either starts the file or, when the first eight bytes hold a fixed
 * signature, lies at a hex offset given in the first block. That header gives a trigger time and a
 * block count, and each later block tagged HW-001 gives an interval label, start index and sample
 * count for the start and end times. Parse opens the shared stream field the helpers read, so they
 * work just inside its using block.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;
using BRILAVEL.GENNECT.One.Common;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    public class LoggerBinaryWave : Parser
    {
        /// <summary>
        /// Maps the interval label in an HW-001 block to seconds as an invariant-culture number
        /// string; a label missing here makes the lookup in parseHw001Header throw
        /// KeyNotFoundException.
        /// </summary>
        protected Dictionary<string, string> INTERVALS = new Dictionary<string, string>()
        {
	        { "1ms", "0.001" },
	        { "2ms", "0.002" },
	        { "5ms", "0.005" },
	        { "10ms", "0.01" },
	        { "20ms", "0.02" },
	        { "50ms", "0.05" },
	        { "100ms", "0.1" },
	        { "200ms", "0.2" },
	        { "500ms", "0.5" },
	        { "1s", "1" },
	        { "2s", "2" },
	        { "5s", "5" },
	        { "10s", "10" },
	        { "20s", "20" },
	        { "30s", "30" },
	        { "1min", "60" },
	        { "100s", "100" },
	        { "2min", "120" },
	        { "5min", "300" },
	        { "10min", "600" },
	        { "20min", "1200" },
	        { "30min", "1800" },
	        { "1hour", "3600" },
	        { "1h", "3600" }
        };

        private FileStream fs = null;
        /// <summary>
        /// Each defaults to construction time; parseHwHeader overwrites triggerDatetime, but start
        /// and end stay at construction time when no HW-001 block is found.
        /// </summary>
        private DateTime triggerDatetime = DateTime.Now;
        private DateTime startDatetime = DateTime.Now;
        private DateTime endDatetime = DateTime.Now;

        public LoggerBinaryWave(string file, string serial, string model) : base(file, serial, model) { }

        public override CommonHeader Parse()
        {
            CommonHeader commonHeader = base.Parse();

            if (!File.Exists(filePath))
            {
                return commonHeader;
            }
            
            using (fs = new FileStream(filePath, FileMode.Open, FileAccess.Read))
            {
                ParseHeaders();
            }
        
            // The span joins the two times with a full-width tilde and is written to both
            // Additional and Comment.
            string time_period = startDatetime.ToString("yyyy/MM/dd HH:mm:ss") + "～" + endDatetime.ToString("yyyy/MM/dd HH:mm:ss");

            commonHeader.Date = startDatetime.ToString("yyyy/MM/dd");
            commonHeader.Time = startDatetime.ToString("HH:mm:ss");

            commonHeader.Datetime = commonHeader.Date + " " + commonHeader.Time;
            commonHeader.Title = Properties.Resources.Txt_Title_LoggerBinary;

            commonHeader.Additional.Add(time_period);
            commonHeader.Comment = time_period;

            return commonHeader;
        }
        
        //--------------------------------------------------------------------------------
        // private methods
        //--------------------------------------------------------------------------------
        /// <summary>
        /// 計測器から取得したバイナリファイルからデータ取得を行う
        /// </summary>
        private void ParseHeaders()
        {
            //ヘッダ部512byteを取得する
            byte[] fileHeaderStrByte = new byte[512];
            fs.Read(fileHeaderStrByte, 0, 512);
            //byteデータを文字列変換
            string fileHeaderStr = Encoding.ASCII.GetString(fileHeaderStrByte);
            //HWから始まる文字列がヘッダか、追加ヘッダにある
            string headerWave = getHwHeader(fileHeaderStr);
            //HW001ヘッダの開始位置
            int hw001Count = parseHwHeader(headerWave);
            
            //追加ヘッダ部の確認
            for (int index = 1; index < hw001Count; index++)
            {
                fs.Read(fileHeaderStrByte, 0, 512);
                fileHeaderStr = Encoding.ASCII.GetString(fileHeaderStrByte);
                if (pickContent(fileHeaderStr, 0, 1) == "HW-001")
                {
                    parseHw001Header(fileHeaderStr);
                }
            }
        }
        /// <summary>
        /// HWから始まる文字列がヘッダからなのか、ヘッダ追加部からなのかを判定する
        /// </summary>
        /// <param name="initialHeader"></param>
        /// <returns>HWから始まる文字列(複数形式有)</returns>
        private string getHwHeader(string initialHeader)
        {
            // The signature check uses the first eight characters with NUL padding removed; the
            // offset field is the 16 characters from position 112, read as hexadecimal, so "400"
            // means byte 1024.
            if (initialHeader.Substring(0, 8).Trim('\0') == "HIOKIWV")
            {
                //ヘッダ部512byteを取得する
                byte[] fileHeaderStrByte = new byte[512];
                //ヘッダ追加部のオフセットの位置を取得
                int hwHeaderOffset = Int32.Parse(initialHeader.Substring(112, 16).Trim('\0'), System.Globalization.NumberStyles.HexNumber);
                //byteデータを文字列変換
                if (hwHeaderOffset < 0 || hwHeaderOffset > fs.Length)
                {
                    throw new InvalidDataException("Header offset is out of range: " + hwHeaderOffset);
                }
                fs.Position = hwHeaderOffset;
                fs.Read(fileHeaderStrByte, 0, 512);
                string fileHeaderStr = Encoding.ASCII.GetString(fileHeaderStrByte);
                return fileHeaderStr;
            }
            else
            {
                return initialHeader;
            }
        }
        /// <summary>
        /// HWから始まる文字列からヘッダ情報を取得
        /// </summary>
        /// <param name="buf"></param>
        /// <returns>HW部分の文字列</returns>
        private int parseHwHeader(string buf)
        {
            // The block count is the 12 characters from position 12; the date slot holds a
            // two-digit year with dashes, so YY-MM-DD becomes 20YY/MM/DD before DateTime.Parse
            // joins it with the time slot.
            int hw001Count = Int32.Parse(buf.Substring(12, 12).Trim('\0'));
            //時間日付部取得-------------------
            string date = "20" + pickContent(buf, 7, 1).Replace("-", "/");
            string time = pickContent(buf, 8, 1);
            //---------------------------------
            triggerDatetime = DateTime.Parse(date + " " + time);
            return hw001Count;
        }

        /// <summary>
        /// HW-001から始まる文字列からbinファイル詳細の範囲情報を取得
        /// </summary>
        /// <param name="buf"></param>
        private void parseHw001Header(string buf)
        {
            // Slot 2 is the interval label, slot 6 the first sample index and slot 3 the sample
            // count; with "10ms", start 100 and count 500, end is 599, so the span runs from
            // trigger + 1 s to trigger + 5.99 s.
            string interval = INTERVALS[pickContent(buf, 2, 1)];
            int start = Int32.Parse(pickContent(buf, 6, 1));
            int end = start + Int32.Parse(pickContent(buf, 3, 1)) - 1;
            startDatetime = triggerDatetime.AddSeconds(start * Double.Parse(interval, CultureInfo.InvariantCulture));
            endDatetime = triggerDatetime.AddSeconds(end * Double.Parse(interval, CultureInfo.InvariantCulture));
        }

        private string pickContent(string buf, int index, int len)
        {
            // Slots are 12 characters wide, so index 7 with len 1 takes characters 84 to 95 with
            // NUL padding trimmed; a slot past the string end throws.
            return buf.Substring(index * 12, len * 12).Trim('\0');
        }
    }
}
