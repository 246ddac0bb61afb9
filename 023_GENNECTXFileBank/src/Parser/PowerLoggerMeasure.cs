/*
 * Reads the measurement span from a power logger CSV and writes the start as header date and time
 * and the whole span to Comment and Additional. extractSpan scans UTF-8 lines: a line containing
 * START sets the start, and one containing STOP sets the end and stops. After the row whose first
 * field is Date, each data row moves the end forward, so without STOP the last row is the end.
 */
using System;
using System.IO;
using System.Text;
using BRILAVEL.GENNECT.One.Common.Model;

namespace GENNECTXFileBank.Parser
{
    //PowerLoggerのフォルダを読み込みます
    public class PowerLoggerMeasure : Parser
    {
        private FileStream fs = null;
        private string startTime = "";
        private string endTime = "";

        public PowerLoggerMeasure(string file, string serial, string model) : base(file, serial, model) { }

        public override CommonHeader Parse()
        {
            CommonHeader commonHeader = base.Parse();

            if (!File.Exists(filePath))
            {
                return commonHeader;
            }
            
            using (fs = new FileStream(filePath, FileMode.Open, FileAccess.Read))
            {
                extractSpan();
            }
                
            string time_period = startTime + "～" + endTime;
            // startTime has the form date, space, time; if no START line was found it stays empty,
            // so Date and Time both become empty strings.
            string[] startParts = startTime.Split(' ');
            commonHeader.Date = startParts[0];
            commonHeader.Time = startParts.Length > 1 ? startParts[1] : "";

            commonHeader.Datetime = commonHeader.Date + " " + commonHeader.Time;
            commonHeader.Title = Properties.Resources.Txt_Title_PowerLoggerFolder;

            commonHeader.Additional.Add(time_period);
            commonHeader.Comment = time_period;

            return commonHeader;
        }
        //--------------------------------------------------------------------------------
        // private methods
        //--------------------------------------------------------------------------------
        private void extractSpan()
        {
            string line = "";
            StreamReader sr = new StreamReader(fs, Encoding.GetEncoding("utf-8"));
            string part1 = "";

            bool isData = false;

            while (true) {
                line = sr.ReadLine();

                if (line == null) return;

                part1 = line.Split(',')[0];

                // START and STOP are searched in the whole line before the Date header check, so a
                // data row containing either word is taken as a start or stop line.
                if (line.Contains("START"))
                {
                    this.startTime = part1.Replace("-", "/");
                }
                else if (line.Contains("STOP"))
                {
                    this.endTime = part1.Replace("-", "/");
                    break;
                }
                else if(part1 == "Date")
                {
                    isData = true;
                }
                else if(isData == true)
                {
                    this.endTime = part1.Replace("-", "/");
                }
            }
        }
    }
}
