/*
 * Reads the trigger time from the first 512-byte ASCII header block of an MR6000 binary file and
 * reports it as the header date, time, comment and single Additional entry. The title depends on
 * the extension: .rec gets the envelope title, anything else the binary title.
 */
using System;
using System.IO;
using System.Text;
using BRILAVEL.GENNECT.One.Common;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    class MR6000BinaryWave : Parser
    {
        private FileStream fs = null;
        private DateTime triggerDatetime = DateTime.Now;

        public MR6000BinaryWave(string file, string serial, string model) : base(file, serial, model) { }

        public override CommonHeader Parse()
        {
            CommonHeader commonHeader = base.Parse();

            if (!File.Exists(filePath))
            {
                return commonHeader;
            }
            
            using (fs = new FileStream(filePath, FileMode.Open, FileAccess.Read))
            {
                //ヘッダ部512byteを取得する
                byte[] fileHeaderStrByte = new byte[512];
                fs.Read(fileHeaderStrByte, 0, 512);
                //byteデータを文字列変換
                string fileHeaderStr = Encoding.ASCII.GetString(fileHeaderStrByte);

                //日付等がヘッダから引き出される
                parseHwHeader(fileHeaderStr);
            }

            string time_period = triggerDatetime.ToString("yyyy/MM/dd HH:mm:ss");
            string title;
            string extension = Path.GetExtension(filePath).ToLower();
            title = extension == ".rec" ? Properties.Resources.Txt_Title_RecorderEnvelope : Properties.Resources.Txt_Title_RecorderBinary;

            commonHeader.Date = triggerDatetime.ToString("yyyy/MM/dd");
            commonHeader.Time = triggerDatetime.ToString("HH:mm:ss");
            commonHeader.Datetime = commonHeader.Date + " " + commonHeader.Time;
            commonHeader.Title = title;

            commonHeader.Additional.Add(time_period);
            commonHeader.Comment = time_period;
            
            return commonHeader;
        }

        //--------------------------------------------------------------------------------
        // private methods
        //--------------------------------------------------------------------------------
        private int parseHwHeader(string buf)
        {
            // Slot 1 is parsed as an integer before the date is checked, so a non-numeric slot 1
            // throws even when the date is usable.
            int hw001Count = Int32.Parse(pickContent(buf,1,1));
            //時間日付部取得-------------------
            string date = pickContent(buf, 7, 1).Replace("-", "/");
            string[] dateList = date.Split('/');
            // A date that does not split into three parts leaves triggerDatetime at construction
            // time.
            if (dateList.Length != 3) return 0;
            // A first field of 12 or less is taken as month-first, so MM/DD/YY is reordered to
            // YY/MM/DD; otherwise the order is kept, and the 20 prefix then makes a four-digit
            // year.
            if (Int32.Parse(dateList[0]) <= 12)
            {
                date = dateList[2] + "/" + dateList[0] + "/" + dateList[1];
            }
            date = "20" + date;
            string time = pickContent(buf, 8, 1);
            //---------------------------------
            triggerDatetime = DateTime.Parse(date + " " + time);
            return hw001Count;
        }
        private string pickContent(string buf, int index, int len)
        {
            return buf.Substring(index * 12, len * 12).Trim('\0');
        }
    }
}
